' Builds the tuple-filling form for one element ID. It fetches that element's rows from a remote
' server, gathers the ones not yet in the database into a working table, and lays them out as
' formatted columns on the embedded spreadsheet. SetFormFromID drives the whole sequence and calls
' CopyRowTree, which walks the rows that refer to each element's ID and appends the qualifying
' ones to the shared _fillTable field. Fields set early in the run steer the later layout and
' data-loading steps: the row-kind flags, _isDirty and the row bound AppSettings.ScrollOffsetY. A
' wait form stays open during the long part of the run and is closed at the end, even when a step
' fails.
Imports RemoteClass

Partial Public Class frm_FillTouple
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Entry point for the form. TupleName chooses which layout branches run, and ID is the element
    ''' whose rows are fetched and written. The order of steps matters. The flags and ScrollOffsetY
    ''' must be set before the sheet is written. _fillTable must be created before the element loop,
    ''' and CopyRowTree must fill it before it is copied back into dtr_ele for the column loop.
    ''' </summary>
    Public Sub SetFormFromID(TupleName As String, ID As Double)
        ' Both arguments are kept in fields, so they stay available to other members of this
        ' partial class after the call returns.
        _cellKey = TupleName
        _minAmount = ID

        ' Sets the default visibility of Btn_FillDir. One of the name branches below sets it
        ' again, and for that name the later call decides the final state.
        AppHelpers.VisibilitySetter.SetVisible(Btn_FillDir, AppHelpers.EnumLookup.GetInt(278628) <> 0)

        LoadFilterIndexes()
        ' TupleName goes through UpperCaseConverter before the _allowedCodes lookup. A name that
        ' is not found gets the year combo initialised. A name that is found only has the
        ' visibility of grp_year set.
        If Not AppHelpers.ListContainsChecker.Contains(_allowedCodes, AppHelpers.UpperCaseConverter.ReadValue(TupleName)) Then
            InitializeYearCombo()
        Else
            AppHelpers.VisibilitySetter.SetVisible(grp_year, AppHelpers.EnumLookup.GetInt(278632) <> 0)
        End If

        Dim numDec As Double
        ' QueryResultValue(ID) is kept in _adjustedValue and also turned into ScrollOffsetY. Every
        ' later formatting loop and the final wrap range use ScrollOffsetY as their last sheet
        ' row, so this value decides how far down the sheet formatting reaches.
        numDec = QueryResultValue(ID)
        _adjustedValue = numDec
        ' Above the threshold, the row bound comes from numDec plus an offset, truncated toward
        ' zero by Fix (for example Fix(12.7) is 12 and Fix(-12.7) is -12). Otherwise a fixed row
        ' bound is used, so a small or zero result still gives the loops a defined end row.
        If numDec > AppHelpers.EnumLookup.GetConstant(278636) Then
            AppHelpers.AppSettings.ScrollOffsetY = CInt(Fix(AppHelpers.IntegerConverter.ToInteger(numDec + AppHelpers.EnumLookup.GetConstant(278644))))
        Else
            AppHelpers.AppSettings.ScrollOffsetY = AppHelpers.EnumLookup.GetInt(278652)
        End If

        ' Only one of these name branches can run, because ElseIf stops at the first match on the
        ' normalized TupleName. Each branch sets one row-kind flag or a control's visibility. A
        ' name that matches none leaves the three flag fields holding whatever values they already
        ' had.
        If AppHelpers.StringComparer.CompareString(AppHelpers.TextNormalizer.Normalize(TupleName), AppHelpers.ManifestDataHolder.GetString2(323141), AppHelpers.EnumLookup.GetInt(278656) <> 0) = 0 Then
            _hasDetailRows = AppHelpers.EnumLookup.GetInt(278660) <> 0
        ElseIf AppHelpers.StringComparer.CompareString(AppHelpers.TextNormalizer.Normalize(TupleName), AppHelpers.ManifestDataHolder.GetString2(323269), AppHelpers.EnumLookup.GetInt(278664) <> 0) = 0 Then
            _hasSummaryRows = AppHelpers.EnumLookup.GetInt(278668) <> 0
            ' For this name, this overrides the Btn_FillDir visibility set at the top of the
            ' method.
            AppHelpers.VisibilitySetter.SetVisible(Btn_FillDir, AppHelpers.EnumLookup.GetInt(278672) <> 0)
        ElseIf AppHelpers.StringComparer.CompareString(AppHelpers.TextNormalizer.Normalize(TupleName), AppHelpers.ManifestDataHolder.GetString2(323208), AppHelpers.EnumLookup.GetInt(278676) <> 0) = 0 Then
            _hasTotalRows = AppHelpers.EnumLookup.GetInt(278680) <> 0
            ' FillSheetRows runs here, before the wait form is shown and before any remote data is
            ' fetched, so it cannot depend on the DataSet built below.
            FillSheetRows()
        ElseIf AppHelpers.StringComparer.CompareString(AppHelpers.TextNormalizer.Normalize(TupleName), AppHelpers.TextNormalizer.NormalizeKey(AppHelpers.ManifestDataHolder.GetString2(399735)), AppHelpers.EnumLookup.GetInt(278684) <> 0) = 0 Then
            ' This branch changes only the visibility of Chk_monet. It sets no row-kind flag, so
            ' no per-kind formatting runs at the end for this name.
            AppHelpers.VisibilitySetter.SetVisible(Chk_monet, AppHelpers.EnumLookup.GetInt(278688) <> 0)
        End If
        'Metto una form di caricamento visto che la procedura è lunga
        AppHelpers.AppSettings.WaitForm = New frm_wait()
        ' The wait form is kept in AppSettings so that the close at the end of the method can
        ' reach it. That close sits outside the Try, so it runs on both the normal path and the
        ' error path.
        AppHelpers.FormShower.ShowForm(AppHelpers.AppSettings.WaitForm)
        AppHelpers.PendingEventsProcessor.Execute()
        LoadColumnIndexes()
        ' Each of the three remote fetches is preceded by its own InitialiseConn call. All three
        ' use the same connection string and path and differ only in the final argument, so the
        ' connection is set up again before every query.
        _remoteServer.InitialiseConn(AppHelpers.AppSettings.Connection, AppHelpers.FilterBuilder3.BuildFilter(AppHelpers.AppSettings.ConnectionString, AppHelpers.AppSettings.CompanyId, AppHelpers.ManifestDataHolder.GetString2(45517)), AppHelpers.AppPaths2.GetPath(), AppHelpers.EnumLookup.GetInt(278692))

        Dim i As Integer
        Dim ds As DataSet
        Dim strQ As String
        Dim dtr_ele As DataTable
        Dim parentId As Double
        Dim d As Double

        Try

            ' All three queries load into this one DataSet. Later steps take tables from it both
            ' by position and by name, so the order of the fetches and their table names must stay
            ' as they are.
            ds = AppHelpers.DataSetFactory.Create()
            ' First fetch: a query built from the formatted ID, loaded under one table name. The
            ' third fetch loads into that same table name.
            _remoteServer.GetDataSet(AppHelpers.AppSettings.Connection, AppHelpers.FilterBuilder.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(399778), AppHelpers.DoubleFormatter.Format(ID)), AppHelpers.AppSettings.ConnectionStatus, ds, AppHelpers.ManifestDataHolder.GetString2(44861))

            ' Second fetch: the formatted ID is placed between two fixed query fragments. The
            ' result goes into the table that the element loop below iterates.
            strQ = AppHelpers.FilterBuilder3.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(399859), AppHelpers.DoubleFormatter.Format(ID), AppHelpers.ManifestDataHolder.GetString2(399952))
            _remoteServer.InitialiseConn(AppHelpers.AppSettings.Connection, AppHelpers.FilterBuilder3.BuildFilter(AppHelpers.AppSettings.ConnectionString, AppHelpers.AppSettings.CompanyId, AppHelpers.ManifestDataHolder.GetString2(45517)), AppHelpers.AppPaths2.GetPath(), AppHelpers.EnumLookup.GetInt(278696))

            _remoteServer.GetDataSet(AppHelpers.AppSettings.Connection, strQ, AppHelpers.AppSettings.ConnectionStatus, ds, AppHelpers.ManifestDataHolder.GetString2(399989))

            _remoteServer.InitialiseConn(AppHelpers.AppSettings.Connection, AppHelpers.FilterBuilder3.BuildFilter(AppHelpers.AppSettings.ConnectionString, AppHelpers.AppSettings.CompanyId, AppHelpers.ManifestDataHolder.GetString2(45517)), AppHelpers.AppPaths2.GetPath(), AppHelpers.EnumLookup.GetInt(278700))
            ' Third fetch: a fixed query that takes no ID, loaded under the same table name as the
            ' first fetch. That table is what CopyRowTree searches for rows referring to a given
            ' ID.
            strQ = AppHelpers.ManifestDataHolder.GetString2(400022)
            _remoteServer.GetDataSet(AppHelpers.AppSettings.Connection, strQ, AppHelpers.AppSettings.ConnectionStatus, ds, AppHelpers.ManifestDataHolder.GetString2(44861))

            ' The table from CreateTable is replaced at once by a copy of a table taken by
            ' position. Clearing that copy's rows leaves only its column layout, which serves as
            ' an empty template.
            dtr_ele = AppHelpers.DataTableFactory.CreateTable()
            dtr_ele = AppHelpers.DataTableDuplicator.Copy(AppHelpers.TableAccess.GetTable(AppHelpers.DataSetAccessor.GetTables(ds), AppHelpers.EnumLookup.GetInt(278704)))
            AppHelpers.DataTableClearer.Clear(AppHelpers.RowCollectionProvider.GetRows(dtr_ele))

            'Riempio la tabella degli elementi
            _fillTable = AppHelpers.DataTableFactory.CreateTable()
            ' _fillTable starts as an empty table with the template's columns. CopyRowTree appends
            ' rows to it during the loop below, so it must exist before that loop starts.
            _fillTable = AppHelpers.DataTableDuplicator.Copy(dtr_ele)

            ' The parent ID comes from one fixed row and column of a table chosen by position. It
            ' is stored in _pendingValue and used again for the _isDirty check and for
            ' RefreshCategories.
            parentId = AppHelpers.DoubleConverter.ToDouble(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.RowFieldReader.GetColumnValue(AppHelpers.DataRowAccessor.GetRow(AppHelpers.RowCollectionProvider.GetRows(AppHelpers.TableAccess.GetTable(AppHelpers.DataSetAccessor.GetTables(ds), AppHelpers.EnumLookup.GetInt(278708))), AppHelpers.EnumLookup.GetInt(278712)), AppHelpers.ManifestDataHolder.GetString2(76156))))
            _pendingValue = parentId

            'devo scorrere l'elenco degli elementi
            Dim curRow As DataRow
            ' For each fetched element, rows whose ID already exists in the database are skipped.
            ' The others are handed to CopyRowTree, which adds them and their qualifying
            ' descendants from the third-fetch table to _fillTable.
            For Each curRow In AppHelpers.RowCollectionProvider.GetRows(AppHelpers.TableLookup.GetTable(AppHelpers.DataSetAccessor.GetTables(ds), AppHelpers.ManifestDataHolder.GetString2(399989)))

                ' A failure on one element is logged and recovered from without showing a message.
                ' The loop then moves on to the next element instead of abandoning the whole
                ' setup.
                Try
                    d = AppHelpers.DoubleConverter.ToDouble(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.RowFieldReader.GetColumnValue(curRow, AppHelpers.ManifestDataHolder.GetString2(75992))))
                    If ExistsInDatabase(d) Then
                        Continue For
                    End If
                    CopyRowTree(AppHelpers.TableLookup.GetTable(AppHelpers.DataSetAccessor.GetTables(ds), AppHelpers.ManifestDataHolder.GetString2(44861)), curRow)

                Catch ex As Exception
                    AppHelpers.ErrorLogger.LogException(ex)
                    AppHelpers.ErrorHandler.Recover()
                End Try

            Next

            ' dtr_ele now holds a copy of the collected rows. The column loop below reads from
            ' this copy, not from _fillTable.
            dtr_ele = AppHelpers.DataTableDuplicator.Copy(_fillTable)

            ' The label keeps the formatted ID. Its text is read back later and passed to
            ' LoadFilteredData, so this label is where that call gets the ID from.
            AppHelpers.LabelTextSetter.SetText(IdLabel, AppHelpers.DoubleFormatter.Format(ID))
            ' lbl_Name shows a field from a fixed row of a table chosen by position. Its width is
            ' used below to place GroupBox1.
            AppHelpers.LabelTextSetter.SetText(lbl_Name, AppHelpers.StringConverter.ToText(AppHelpers.RowFieldReader.GetColumnValue(AppHelpers.DataRowAccessor.GetRow(AppHelpers.RowCollectionProvider.GetRows(AppHelpers.TableAccess.GetTable(AppHelpers.DataSetAccessor.GetTables(ds), AppHelpers.EnumLookup.GetInt(278716))), AppHelpers.EnumLookup.GetInt(278720)), AppHelpers.ManifestDataHolder.GetString2(45964))))

            ' _isDirty is set only when the parent ID already exists in the database. Otherwise it
            ' keeps its previous value. It decides further down whether saved data is reloaded
            ' into the sheet.
            If ExistsInDatabase(parentId) Then
                _isDirty = AppHelpers.EnumLookup.GetInt(278724) <> 0
            End If

            'decide se aggiungere il gruppo/griglia
            Dim labelWidth As Object
            Dim yearLocation As System.Drawing.Point
            ' Layout branch for three specific tuple names. Because Or is used rather than OrElse,
            ' all three comparisons always run. GroupBox1 is shown, and its X comes from the width
            ' of lbl_Name combined with a constant through StringJoiner.Join.
            If AppHelpers.StringComparer.CompareString(TupleName, AppHelpers.ManifestDataHolder.GetString2(400083), AppHelpers.EnumLookup.GetInt(278728) <> 0) = AppHelpers.EnumLookup.GetInt(278732) Or AppHelpers.StringComparer.CompareString(TupleName, AppHelpers.ManifestDataHolder.GetString2(400168), AppHelpers.EnumLookup.GetInt(278736) <> 0) = AppHelpers.EnumLookup.GetInt(278740) Or AppHelpers.StringComparer.CompareString(TupleName, AppHelpers.ManifestDataHolder.GetString2(400261), AppHelpers.EnumLookup.GetInt(278744) <> 0) = AppHelpers.EnumLookup.GetInt(278748) Then
                AppHelpers.VisibilitySetter.SetVisible(GroupBox1, AppHelpers.EnumLookup.GetInt(278752) <> 0)
                labelWidth = AppHelpers.ControlWidth.GetWidth(lbl_Name)
                AppHelpers.LocationSetter.SetLocation(GroupBox1, New System.Drawing.Point(AppHelpers.IntConverter.ToInteger(AppHelpers.StringJoiner.Join(labelWidth, AppHelpers.EnumLookup.GetInt(278756))), AppHelpers.EnumLookup.GetInt(278760)))
                ' grp_year keeps its current X and only gets a new fixed Y, so its horizontal
                ' placement from the designer is preserved.
                yearLocation = AppHelpers.ControlLocationReader.GetLocation(grp_year)
                AppHelpers.LocationSetter.SetLocation(grp_year, New System.Drawing.Point(AppHelpers.XCoordinateReader.GetX(yearLocation), AppHelpers.EnumLookup.GetInt(278764)))
                AppHelpers.ComboStyleSetter.SetStyle(CategoryCombo, CType(AppHelpers.EnumLookup.GetInt(278768), ComboBoxStyle))
                ' The category combo is refilled for the parent ID read above. For the same three
                ' names, the reload at the end is skipped when _isDirty is true and _cachedText is
                ' Nothing.
                RefreshCategories(parentId)

            End If

            ' r is the spreadsheet column of the header block. Every header cell address below is
            ' rebuilt from r plus a row constant.
            Dim r As Integer = AppHelpers.EnumLookup.GetInt(278772)
            ' Takes one worksheet row and sets a member on it by late binding. The argument
            ' array's length and content come from constants. Missing.Value fills the optional COM
            ' argument.
            Dim headerRow As Object = AppHelpers.ComInvoker.GetItem(AppHelpers.WorksheetRangeReader.GetRows(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj)), AppHelpers.EnumLookup.GetInt(278776), AppHelpers.ValueUnwrapper.GetObject(System.Reflection.Missing.Value))
            Dim headerMethod As String = AppHelpers.ManifestDataHolder.GetString2(43724)
            Dim headerArgs As Object() = New Object(AppHelpers.EnumLookup.GetInt(278780) - 1) {}
            headerArgs(AppHelpers.EnumLookup.GetInt(278784)) = AppHelpers.EnumLookup.GetInt(278788)
            AppHelpers.LateComplexSetter.Invoke(headerRow, Nothing, headerMethod, headerArgs, Nothing, Nothing, AppHelpers.EnumLookup.GetInt(278792) <> 0, AppHelpers.EnumLookup.GetInt(278796) <> 0)

            ' Header cell: writes fixed text, then sets font size, font colour, font, fill, row
            ' height, border colour and vertical alignment on the same address. Each call rebuilds
            ' the address separately, so moving the header cell means changing every one of these
            ' lines together.
            AppHelpers.RangeWriter.SetCellValue(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj), AppHelpers.FilterBuilder.BuildFilter(AppHelpers.ColumnLetterConverter.ToLetter(AppHelpers.ColumnIndexConverter.ToColumn(r)), AppHelpers.IndexFormatter.ToText(AppHelpers.EnumLookup.GetInt(278800))), AppHelpers.ValueUnwrapper.GetObject(System.Reflection.Missing.Value)), AppHelpers.ValueUnwrapper.GetObject(System.Reflection.Missing.Value), AppHelpers.ManifestDataHolder.GetString2(128631))
            AppHelpers.RangeFontSizeSetter.SetSize(AppHelpers.FontAccessor.GetFont(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj), AppHelpers.FilterBuilder.BuildFilter(AppHelpers.ColumnLetterConverter.ToLetter(AppHelpers.ColumnIndexConverter.ToColumn(r)), AppHelpers.IndexFormatter.ToText(AppHelpers.EnumLookup.GetInt(278804))), AppHelpers.ValueUnwrapper.GetObject(System.Reflection.Missing.Value))), AppHelpers.EnumLookup.GetConstant(278808))
            AppHelpers.FontColorSetter.SetColor(AppHelpers.FontAccessor.GetFont(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj), AppHelpers.FilterBuilder.BuildFilter(AppHelpers.ColumnLetterConverter.ToLetter(AppHelpers.ColumnIndexConverter.ToColumn(r)), AppHelpers.IndexFormatter.ToText(AppHelpers.EnumLookup.GetInt(278816))), AppHelpers.ValueUnwrapper.GetObject(System.Reflection.Missing.Value))), AppHelpers.ManifestDataHolder.GetString2(25327))
            AppHelpers.FontApplier.Apply(AppHelpers.FontAccessor.GetFont(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj), AppHelpers.FilterBuilder.BuildFilter(AppHelpers.ColumnLetterConverter.ToLetter(AppHelpers.ColumnIndexConverter.ToColumn(r)), AppHelpers.IndexFormatter.ToText(AppHelpers.EnumLookup.GetInt(278820))), AppHelpers.ValueUnwrapper.GetObject(System.Reflection.Missing.Value))), AppHelpers.ManifestDataHolder.GetString2(43772))
            AppHelpers.InteriorStyleSetter.SetColor(AppHelpers.InteriorGetter.GetInterior(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj), AppHelpers.FilterBuilder.BuildFilter(AppHelpers.ColumnLetterConverter.ToLetter(AppHelpers.ColumnIndexConverter.ToColumn(r)), AppHelpers.IndexFormatter.ToText(AppHelpers.EnumLookup.GetInt(278824))), AppHelpers.ValueUnwrapper.GetObject(System.Reflection.Missing.Value))), AppHelpers.ManifestDataHolder.GetString2(43757))
            AppHelpers.RowHeightSetter.SetHeight(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj), AppHelpers.FilterBuilder.BuildFilter(AppHelpers.ColumnLetterConverter.ToLetter(AppHelpers.ColumnIndexConverter.ToColumn(r)), AppHelpers.IndexFormatter.ToText(AppHelpers.EnumLookup.GetInt(278828))), AppHelpers.ValueUnwrapper.GetObject(System.Reflection.Missing.Value)), AppHelpers.EnumLookup.GetConstant(278832))
            AppHelpers.BorderColorSetter.SetColor(AppHelpers.BordersProvider.GetBorders(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj), AppHelpers.FilterBuilder.BuildFilter(AppHelpers.ColumnLetterConverter.ToLetter(AppHelpers.ColumnIndexConverter.ToColumn(r)), AppHelpers.IndexFormatter.ToText(AppHelpers.EnumLookup.GetInt(278840))), AppHelpers.ValueUnwrapper.GetObject(System.Reflection.Missing.Value))), AppHelpers.ColorFactory4.FromRgb(AppHelpers.EnumLookup.GetInt(278844), AppHelpers.EnumLookup.GetInt(278848), AppHelpers.EnumLookup.GetInt(278852)))
            AppHelpers.VerticalAlignSetter.SetAlignment(AppHelpers.AlignmentProvider.GetTarget(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj), AppHelpers.FilterBuilder.BuildFilter(AppHelpers.ColumnLetterConverter.ToLetter(AppHelpers.ColumnIndexConverter.ToColumn(r)), AppHelpers.IndexFormatter.ToText(AppHelpers.EnumLookup.GetInt(278856))), AppHelpers.ValueUnwrapper.GetObject(System.Reflection.Missing.Value))), CType(AppHelpers.EnumLookup.GetInt(278860), OWC11.XlVAlign))

            ' The same fixed text is written to three more cells of column r, each on its own row
            ' constant.
            AppHelpers.RangeWriter.SetCellValue(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj), AppHelpers.FilterBuilder.BuildFilter(AppHelpers.ColumnLetterConverter.ToLetter(AppHelpers.ColumnIndexConverter.ToColumn(r)), AppHelpers.IndexFormatter.ToText(AppHelpers.EnumLookup.GetInt(278864))), AppHelpers.ValueUnwrapper.GetObject(System.Reflection.Missing.Value)), AppHelpers.ValueUnwrapper.GetObject(System.Reflection.Missing.Value), AppHelpers.ManifestDataHolder.GetString2(6934))

            AppHelpers.RangeWriter.SetCellValue(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj), AppHelpers.FilterBuilder.BuildFilter(AppHelpers.ColumnLetterConverter.ToLetter(AppHelpers.ColumnIndexConverter.ToColumn(r)), AppHelpers.IndexFormatter.ToText(AppHelpers.EnumLookup.GetInt(278868))), AppHelpers.ValueUnwrapper.GetObject(System.Reflection.Missing.Value)), AppHelpers.ValueUnwrapper.GetObject(System.Reflection.Missing.Value), AppHelpers.ManifestDataHolder.GetString2(6934))

            AppHelpers.RangeWriter.SetCellValue(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj), AppHelpers.FilterBuilder.BuildFilter(AppHelpers.ColumnLetterConverter.ToLetter(AppHelpers.ColumnIndexConverter.ToColumn(r)), AppHelpers.IndexFormatter.ToText(AppHelpers.EnumLookup.GetInt(278872))), AppHelpers.ValueUnwrapper.GetObject(System.Reflection.Missing.Value)), AppHelpers.ValueUnwrapper.GetObject(System.Reflection.Missing.Value), AppHelpers.ManifestDataHolder.GetString2(6934))

            ' _columnIndex and _rowIndex are fields that advance once for each element written.
            ' After the loop, _rowIndex is used to work out how far the layout reached.
            _columnIndex = AppHelpers.EnumLookup.GetInt(278876)
            _rowIndex = AppHelpers.EnumLookup.GetInt(278880)

            ' Elements are addressed by index i into dtr_ele. The loop bound is the row count of
            ' dtr_ele minus a constant.
            Dim limit As Integer = AppHelpers.RowCounter.Count(AppHelpers.RowCollectionProvider.GetRows(dtr_ele)) - AppHelpers.EnumLookup.GetInt(278884)
            For i = AppHelpers.EnumLookup.GetInt(278888) To limit Step AppHelpers.EnumLookup.GetInt(278988)
                Try

                    ' Rows already in the database are skipped again here. A skipped row does not
                    ' advance _columnIndex or _rowIndex, so the next element that is written takes
                    ' its place on the sheet.
                    If ExistsInDatabase(AppHelpers.DoubleConverter.ToDouble(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.RowFieldReader.GetColumnValue(AppHelpers.DataRowAccessor.GetRow(AppHelpers.RowCollectionProvider.GetRows(dtr_ele), i), AppHelpers.ManifestDataHolder.GetString2(75992))))) Then
                        Continue For
                    End If
                    Dim colDoubleDecimals As Integer = AppHelpers.EnumLookup.GetInt(278892)

                    Dim colColumn As String
                    ' Past the threshold index, the column address is a fixed prefix followed by a
                    ' letter computed from the offset index colG. At or below it, a single
                    ' converted column name is used. The same split reappears after the loop when
                    ' the final wrap range is built.
                    If _columnIndex > AppHelpers.EnumLookup.GetInt(278896) Then

                        Dim colG As Integer = _columnIndex - AppHelpers.EnumLookup.GetInt(278900)
                        colColumn = AppHelpers.FilterBuilder.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(43469), AppHelpers.ColumnLetterConverter.ToLetter(AppHelpers.ColumnIndexConverter.ToColumn(colG + AppHelpers.EnumLookup.GetInt(278904))))
                    Else
                        colColumn = AppHelpers.ColumnLetterConverter.ToLetter(AppHelpers.ColumnIndexConverter.ToColumn(_columnIndex))
                    End If

                    ' The same late-bound member set as for the header row, this time on row
                    ' _rowIndex, with colDoubleDecimals placed in the argument array.
                    Dim cellRow As Object = AppHelpers.ComInvoker.GetItem(AppHelpers.WorksheetRangeReader.GetRows(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj)), _rowIndex, AppHelpers.ValueUnwrapper.GetObject(System.Reflection.Missing.Value))
                    Dim cellMethod As String = AppHelpers.ManifestDataHolder.GetString2(43724)
                    Dim cellArgs As Object() = New Object(AppHelpers.EnumLookup.GetInt(278908) - 1) {}
                    cellArgs(AppHelpers.EnumLookup.GetInt(278912)) = colDoubleDecimals
                    AppHelpers.LateComplexSetter.Invoke(cellRow, Nothing, cellMethod, cellArgs, Nothing, Nothing, AppHelpers.EnumLookup.GetInt(278916) <> 0, AppHelpers.EnumLookup.GetInt(278920) <> 0)

                    ' Writes four values from element i into its column, each on a fixed row
                    ' address. These are the field also shown in lbl_Name (after a case
                    ' conversion), the ID as a number, and two other fields passed through
                    ' unchanged.
                    AppHelpers.RangeWriter.SetCellValue(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj), AppHelpers.FilterBuilder.BuildFilter(colColumn, AppHelpers.ManifestDataHolder.GetString2(12221)), AppHelpers.ValueUnwrapper.GetObject(System.Reflection.Missing.Value)), AppHelpers.ValueUnwrapper.GetObject(System.Reflection.Missing.Value), AppHelpers.TextCaseConverter.ConvertCase(AppHelpers.StringConverter.ToText(AppHelpers.RowFieldReader.GetColumnValue(AppHelpers.DataRowAccessor.GetRow(AppHelpers.RowCollectionProvider.GetRows(dtr_ele), i), AppHelpers.ManifestDataHolder.GetString2(45964))), CType(AppHelpers.EnumLookup.GetInt(278924), VbStrConv), AppHelpers.EnumLookup.GetInt(278928)))
                    AppHelpers.RangeWriter.SetCellValue(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj), AppHelpers.FilterBuilder.BuildFilter(colColumn, AppHelpers.ManifestDataHolder.GetString2(77933)), AppHelpers.ValueUnwrapper.GetObject(System.Reflection.Missing.Value)), AppHelpers.ValueUnwrapper.GetObject(System.Reflection.Missing.Value), AppHelpers.DoubleConverter.ToDouble(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.RowFieldReader.GetColumnValue(AppHelpers.DataRowAccessor.GetRow(AppHelpers.RowCollectionProvider.GetRows(dtr_ele), i), AppHelpers.ManifestDataHolder.GetString2(75992)))))
                    AppHelpers.RangeWriter.SetCellValue(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj), AppHelpers.FilterBuilder.BuildFilter(colColumn, AppHelpers.ManifestDataHolder.GetString2(80673)), AppHelpers.ValueUnwrapper.GetObject(System.Reflection.Missing.Value)), AppHelpers.ValueUnwrapper.GetObject(System.Reflection.Missing.Value), AppHelpers.ValueUnwrapper.GetObject(AppHelpers.RowFieldReader.GetColumnValue(AppHelpers.DataRowAccessor.GetRow(AppHelpers.RowCollectionProvider.GetRows(dtr_ele), i), AppHelpers.ManifestDataHolder.GetString2(25774))))
                    AppHelpers.RangeWriter.SetCellValue(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj), AppHelpers.FilterBuilder.BuildFilter(colColumn, AppHelpers.ManifestDataHolder.GetString2(128674)), AppHelpers.ValueUnwrapper.GetObject(System.Reflection.Missing.Value)), AppHelpers.ValueUnwrapper.GetObject(System.Reflection.Missing.Value), AppHelpers.ValueUnwrapper.GetObject(AppHelpers.RowFieldReader.GetColumnValue(AppHelpers.DataRowAccessor.GetRow(AppHelpers.RowCollectionProvider.GetRows(dtr_ele), i), AppHelpers.ManifestDataHolder.GetString2(79519))))

                    ' Font size, colour, fill, alignment and border styling are applied only to
                    ' the first of those cells. The other three rows keep the sheet's default
                    ' look.
                    AppHelpers.RangeFontSizeSetter.SetSize(AppHelpers.FontAccessor.GetFont(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj), AppHelpers.FilterBuilder.BuildFilter(colColumn, AppHelpers.ManifestDataHolder.GetString2(12221)), AppHelpers.ValueUnwrapper.GetObject(System.Reflection.Missing.Value))), AppHelpers.EnumLookup.GetConstant(278932))
                    AppHelpers.FontColorSetter.SetColor(AppHelpers.FontAccessor.GetFont(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj), AppHelpers.FilterBuilder.BuildFilter(colColumn, AppHelpers.ManifestDataHolder.GetString2(12221)), AppHelpers.ValueUnwrapper.GetObject(System.Reflection.Missing.Value))), AppHelpers.ManifestDataHolder.GetString2(25327))

                    ' The font is chosen by whether the case-converted text of that field appears
                    ' in _columnList. Listed elements get one font setting, and all others get a
                    ' second one.
                    If AppHelpers.ListContainsChecker.Contains(_columnList, AppHelpers.TextCaseConverter.ConvertCase(AppHelpers.StringConverter.ToText(AppHelpers.RowFieldReader.GetColumnValue(AppHelpers.DataRowAccessor.GetRow(AppHelpers.RowCollectionProvider.GetRows(dtr_ele), i), AppHelpers.ManifestDataHolder.GetString2(45964))), CType(AppHelpers.EnumLookup.GetInt(278940), VbStrConv), AppHelpers.EnumLookup.GetInt(278944))) Then
                        AppHelpers.FontApplier.Apply(AppHelpers.FontAccessor.GetFont(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj), AppHelpers.FilterBuilder.BuildFilter(colColumn, AppHelpers.ManifestDataHolder.GetString2(12221)), AppHelpers.ValueUnwrapper.GetObject(System.Reflection.Missing.Value))), AppHelpers.ManifestDataHolder.GetString2(128697))
                    Else
                        AppHelpers.FontApplier.Apply(AppHelpers.FontAccessor.GetFont(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj), AppHelpers.FilterBuilder.BuildFilter(colColumn, AppHelpers.ManifestDataHolder.GetString2(12221)), AppHelpers.ValueUnwrapper.GetObject(System.Reflection.Missing.Value))), AppHelpers.ManifestDataHolder.GetString2(128682))
                    End If

                    AppHelpers.InteriorStyleSetter.SetColor(AppHelpers.InteriorGetter.GetInterior(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj), AppHelpers.FilterBuilder.BuildFilter(colColumn, AppHelpers.ManifestDataHolder.GetString2(12221)), AppHelpers.ValueUnwrapper.GetObject(System.Reflection.Missing.Value))), AppHelpers.ManifestDataHolder.GetString2(43757))
                    AppHelpers.VerticalAlignSetter.SetAlignment(AppHelpers.AlignmentProvider.GetTarget(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj), AppHelpers.FilterBuilder.BuildFilter(colColumn, AppHelpers.ManifestDataHolder.GetString2(12221)), AppHelpers.ValueUnwrapper.GetObject(System.Reflection.Missing.Value))), CType(AppHelpers.EnumLookup.GetInt(278948), OWC11.XlVAlign))
                    AppHelpers.BorderColorSetter.SetColor(AppHelpers.BordersProvider.GetBorders(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj), AppHelpers.FilterBuilder.BuildFilter(colColumn, AppHelpers.ManifestDataHolder.GetString2(12221)), AppHelpers.ValueUnwrapper.GetObject(System.Reflection.Missing.Value))), AppHelpers.ColorFactory4.FromRgb(AppHelpers.EnumLookup.GetInt(278952), AppHelpers.EnumLookup.GetInt(278956), AppHelpers.EnumLookup.GetInt(278960)))

                    ' Both counters advance only after every write for this element has succeeded.
                    ' If an exception is thrown partway through, the Catch skips these lines, so
                    ' the next element reuses the same column and row positions.
                    _columnIndex += AppHelpers.EnumLookup.GetInt(278964)
                    _rowIndex += AppHelpers.EnumLookup.GetInt(278968)

                    ' If a header cell of this column holds a certain value, a fixed number format
                    ' is applied down the column from a start row through ScrollOffsetY. How many
                    ' rows get formatted therefore depends on the QueryResultValue result.
                    If AppHelpers.StringComparer.CompareString(AppHelpers.StringConverter2.AsString(AppHelpers.KeyConverter.ToKey(AppHelpers.RangeContentReader.GetValue(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj), AppHelpers.FilterBuilder.BuildFilter(colColumn, AppHelpers.IndexFormatter.ToText(AppHelpers.EnumLookup.GetInt(278972))), AppHelpers.ValueUnwrapper.GetObject(System.Reflection.Missing.Value))))), AppHelpers.ManifestDataHolder.GetString2(134400), AppHelpers.EnumLookup.GetInt(278976) <> 0) = 0 Then
                        For yearRow As Integer = AppHelpers.EnumLookup.GetInt(278980) To AppHelpers.AppSettings.ScrollOffsetY Step AppHelpers.EnumLookup.GetInt(278984)
                            AppHelpers.NumberFormatSetter.SetText(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj), AppHelpers.FilterBuilder.BuildFilter(colColumn, AppHelpers.IndexFormatter.ToText(yearRow)), AppHelpers.ValueUnwrapper.GetObject(System.Reflection.Missing.Value)), AppHelpers.ManifestDataHolder.GetString2(6098))
                        Next
                    End If

                Catch ex As Exception
                    ' Unlike the first loop, failures here are also shown to the user before the
                    ' loop continues, so several bad elements produce several messages.
                    AppHelpers.ErrorLogger.LogException(ex)
                    AppHelpers.MessageDisplayer.ShowMessage(AppHelpers.ExceptionFormatter.FormatMessage(ex))
                    AppHelpers.ErrorHandler.Recover()
                End Try
            Next

            ' _rowIndex after the loop shows how far the layout advanced. _columnCount is derived
            ' from it by subtracting a constant and is used in the short-address case below.
            i = _rowIndex
            _columnCount = i - AppHelpers.EnumLookup.GetInt(278992)

            ' A wrap action is applied to all worksheet rows first. It is then applied to the
            ' filled block, which runs from a fixed anchor cell to an end column at row
            ' ScrollOffsetY. The end column is chosen by the same threshold test used in the loop,
            ' applied here to i.
            AppHelpers.RangeWrapAction.Apply(AppHelpers.ComObjectPassThrough.Wrap(AppHelpers.WorksheetRangeReader.GetRows(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj))), AppHelpers.EnumLookup.GetInt(278996) <> 0)
            If i >= AppHelpers.EnumLookup.GetInt(279000) Then
                Dim lastCol As Integer = i - AppHelpers.EnumLookup.GetInt(279004)
                AppHelpers.RangeWrapAction.Apply(AppHelpers.ComObjectPassThrough.Wrap(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj), AppHelpers.ManifestDataHolder.GetString2(43747), AppHelpers.FilterBuilder3.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(43469), AppHelpers.ColumnLetterConverter.ToLetter(AppHelpers.ColumnIndexConverter.ToColumn(lastCol + AppHelpers.EnumLookup.GetInt(279008))), AppHelpers.IndexBoxer.Box(AppHelpers.AppSettings.ScrollOffsetY)))), AppHelpers.EnumLookup.GetInt(279012) <> 0)
            Else
                AppHelpers.RangeWrapAction.Apply(AppHelpers.ComObjectPassThrough.Wrap(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj), AppHelpers.ManifestDataHolder.GetString2(43747), AppHelpers.FilterBuilder.BuildFilter(AppHelpers.ColumnLetterConverter.ToLetter(AppHelpers.ColumnIndexConverter.ToColumn(_columnCount + AppHelpers.EnumLookup.GetInt(279016))), AppHelpers.IndexBoxer.Box(AppHelpers.AppSettings.ScrollOffsetY)))), AppHelpers.EnumLookup.GetInt(279020) <> 0)
            End If

            ' Selecting the fixed anchor cell leaves the sheet positioned at its start after all
            ' the writes.
            AppHelpers.ComRangeSelector.SelectRange(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj), AppHelpers.ManifestDataHolder.GetString2(43747), AppHelpers.ValueUnwrapper.GetObject(System.Reflection.Missing.Value)))

            ' Gridlines, headers and freeze panes are set from constants. The detail-row branch at
            ' the end sets all three again, and for that tuple kind its values are the ones that
            ' remain.
            AppHelpers.GridlinesToggle.SetValue(AppHelpers.ComObjectAccess.GetSheet(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj)), AppHelpers.EnumLookup.GetInt(279024) <> 0)
            AppHelpers.HeadersToggle.SetValue(AppHelpers.ComObjectAccess.GetSheet(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj)), AppHelpers.EnumLookup.GetInt(279028) <> 0)
            AppHelpers.FreezePaneToggle.SetValue(AppHelpers.ComObjectAccess.GetSheet(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj)), AppHelpers.EnumLookup.GetInt(279032) <> 0)

            ' Three whole columns, named by fixed strings, get the same wrap action.
            AppHelpers.RangeWrapAction.Apply(AppHelpers.EntireColumnReader.GetColumns(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj), AppHelpers.ManifestDataHolder.GetString2(57809), AppHelpers.ValueUnwrapper.GetObject(System.Reflection.Missing.Value))), AppHelpers.EnumLookup.GetInt(279036) <> 0)
            AppHelpers.RangeWrapAction.Apply(AppHelpers.EntireColumnReader.GetColumns(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj), AppHelpers.ManifestDataHolder.GetString2(400362), AppHelpers.ValueUnwrapper.GetObject(System.Reflection.Missing.Value))), AppHelpers.EnumLookup.GetInt(279040) <> 0)
            AppHelpers.RangeWrapAction.Apply(AppHelpers.EntireColumnReader.GetColumns(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj), AppHelpers.ManifestDataHolder.GetString2(128677), AppHelpers.ValueUnwrapper.GetObject(System.Reflection.Missing.Value))), AppHelpers.EnumLookup.GetInt(279044) <> 0)

            ' Saved data is loaded and the sheet reset whenever _isDirty is false. When _isDirty
            ' is true, this happens only if _cachedText is Nothing and TupleName is none of the
            ' three group names. In both cases the ID is read back from IdLabel.
            If Not _isDirty Then
                LoadFilteredData(AppHelpers.NumberConverter.Format(AppHelpers.LabelTextReader.GetText(IdLabel)))
                ResetSheetValues()
            ElseIf _cachedText Is Nothing Then
                If Not (AppHelpers.StringComparer.CompareString(TupleName, AppHelpers.ManifestDataHolder.GetString2(400083), AppHelpers.EnumLookup.GetInt(279048) <> 0) = AppHelpers.EnumLookup.GetInt(279052) Or AppHelpers.StringComparer.CompareString(TupleName, AppHelpers.ManifestDataHolder.GetString2(400168), AppHelpers.EnumLookup.GetInt(279056) <> 0) = AppHelpers.EnumLookup.GetInt(279060) Or AppHelpers.StringComparer.CompareString(TupleName, AppHelpers.ManifestDataHolder.GetString2(400261), AppHelpers.EnumLookup.GetInt(279064) <> 0) = AppHelpers.EnumLookup.GetInt(279068)) Then
                    LoadFilteredData(AppHelpers.NumberConverter.Format(AppHelpers.LabelTextReader.GetText(IdLabel)))
                    ResetSheetValues()
                End If
            End If

            ' Final per-kind formatting, driven by the flags set in the name branch. Detail rows
            ' format four columns, summary rows one, and total rows another one, each over the
            ' rows from a start constant through ScrollOffsetY. Because the flags are tested with
            ' ElseIf, only the first flag that is true takes effect.
            If _hasDetailRows Then
                AppHelpers.GridlinesToggle.SetValue(AppHelpers.ComObjectAccess.GetSheet(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj)), AppHelpers.EnumLookup.GetInt(279072) <> 0)
                AppHelpers.HeadersToggle.SetValue(AppHelpers.ComObjectAccess.GetSheet(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj)), AppHelpers.EnumLookup.GetInt(279076) <> 0)
                AppHelpers.FreezePaneToggle.SetValue(AppHelpers.ComObjectAccess.GetSheet(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj)), AppHelpers.EnumLookup.GetInt(279080) <> 0)
                For i = AppHelpers.EnumLookup.GetInt(279084) To AppHelpers.AppSettings.ScrollOffsetY Step AppHelpers.EnumLookup.GetInt(279104)
                    AppHelpers.FontApplier.Apply(AppHelpers.FontAccessor.GetFont(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj), AppHelpers.FilterBuilder.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(43682), AppHelpers.IndexFormatter.ToText(i)), AppHelpers.ValueUnwrapper.GetObject(System.Reflection.Missing.Value))), AppHelpers.ManifestDataHolder.GetString2(43797))
                    AppHelpers.HorizontalAlignmentSetter.SetHorizontalAlignment(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj), AppHelpers.FilterBuilder.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(43682), AppHelpers.IndexFormatter.ToText(i)), AppHelpers.ValueUnwrapper.GetObject(System.Reflection.Missing.Value)), CType(AppHelpers.EnumLookup.GetInt(279088), OWC11.XlHAlign))
                    AppHelpers.FontApplier.Apply(AppHelpers.FontAccessor.GetFont(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj), AppHelpers.FilterBuilder.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(3176), AppHelpers.IndexFormatter.ToText(i)), AppHelpers.ValueUnwrapper.GetObject(System.Reflection.Missing.Value))), AppHelpers.ManifestDataHolder.GetString2(43797))
                    AppHelpers.HorizontalAlignmentSetter.SetHorizontalAlignment(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj), AppHelpers.FilterBuilder.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(3176), AppHelpers.IndexFormatter.ToText(i)), AppHelpers.ValueUnwrapper.GetObject(System.Reflection.Missing.Value)), CType(AppHelpers.EnumLookup.GetInt(279092), OWC11.XlHAlign))
                    AppHelpers.FontApplier.Apply(AppHelpers.FontAccessor.GetFont(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj), AppHelpers.FilterBuilder.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(44536), AppHelpers.IndexFormatter.ToText(i)), AppHelpers.ValueUnwrapper.GetObject(System.Reflection.Missing.Value))), AppHelpers.ManifestDataHolder.GetString2(43797))
                    AppHelpers.HorizontalAlignmentSetter.SetHorizontalAlignment(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj), AppHelpers.FilterBuilder.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(44536), AppHelpers.IndexFormatter.ToText(i)), AppHelpers.ValueUnwrapper.GetObject(System.Reflection.Missing.Value)), CType(AppHelpers.EnumLookup.GetInt(279096), OWC11.XlHAlign))
                    AppHelpers.FontApplier.Apply(AppHelpers.FontAccessor.GetFont(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj), AppHelpers.FilterBuilder.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(44542), AppHelpers.IndexFormatter.ToText(i)), AppHelpers.ValueUnwrapper.GetObject(System.Reflection.Missing.Value))), AppHelpers.ManifestDataHolder.GetString2(43797))
                    AppHelpers.HorizontalAlignmentSetter.SetHorizontalAlignment(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj), AppHelpers.FilterBuilder.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(44542), AppHelpers.IndexFormatter.ToText(i)), AppHelpers.ValueUnwrapper.GetObject(System.Reflection.Missing.Value)), CType(AppHelpers.EnumLookup.GetInt(279100), OWC11.XlHAlign))
                Next
            ElseIf _hasSummaryRows Then
                For i = AppHelpers.EnumLookup.GetInt(279108) To AppHelpers.AppSettings.ScrollOffsetY Step AppHelpers.EnumLookup.GetInt(279116)
                    AppHelpers.FontApplier.Apply(AppHelpers.FontAccessor.GetFont(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj), AppHelpers.FilterBuilder.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(44548), AppHelpers.IndexFormatter.ToText(i)), AppHelpers.ValueUnwrapper.GetObject(System.Reflection.Missing.Value))), AppHelpers.ManifestDataHolder.GetString2(43797))
                    AppHelpers.HorizontalAlignmentSetter.SetHorizontalAlignment(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj), AppHelpers.FilterBuilder.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(44548), AppHelpers.IndexFormatter.ToText(i)), AppHelpers.ValueUnwrapper.GetObject(System.Reflection.Missing.Value)), CType(AppHelpers.EnumLookup.GetInt(279112), OWC11.XlHAlign))
                Next
            ElseIf _hasTotalRows Then
                For i = AppHelpers.EnumLookup.GetInt(279120) To AppHelpers.AppSettings.ScrollOffsetY Step AppHelpers.EnumLookup.GetInt(279128)
                    AppHelpers.FontApplier.Apply(AppHelpers.FontAccessor.GetFont(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj), AppHelpers.FilterBuilder.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(43634), AppHelpers.IndexFormatter.ToText(i)), AppHelpers.ValueUnwrapper.GetObject(System.Reflection.Missing.Value))), AppHelpers.ManifestDataHolder.GetString2(43797))
                    AppHelpers.HorizontalAlignmentSetter.SetHorizontalAlignment(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj), AppHelpers.FilterBuilder.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(43634), AppHelpers.IndexFormatter.ToText(i)), AppHelpers.ValueUnwrapper.GetObject(System.Reflection.Missing.Value)), CType(AppHelpers.EnumLookup.GetInt(279124), OWC11.XlHAlign))
                Next
            End If
        Catch ex As Exception
            ' Any failure outside the per-element handlers ends the setup here. It is logged,
            ' shown to the user and recovered from, and the sheet stays as far as it had been
            ' built.
            AppHelpers.ErrorLogger.LogException(ex)
            AppHelpers.MessageDisplayer.ShowMessage(AppHelpers.ExceptionFormatter.FormatMessage(ex))
            AppHelpers.ErrorHandler.Recover()
        End Try
        ' This sits after End Try, so the wait form closes whether the setup finished or stopped
        ' in the Catch.
        AppHelpers.FormCloser.CloseForm(AppHelpers.AppSettings.WaitForm)
    End Sub

    ''' <summary>
    ''' Depth-first copy into _fillTable. Rows of dt whose reference column equals curRow's ID are
    ''' visited first, so descendants are imported before curRow itself. Example: A has children B
    ''' and C, and C has child D. B and D are imported as leaves, then C and finally A only if their
    ''' tests pass, giving the order B, D, C, A.
    ''' </summary>
    Private Sub CopyRowTree(dt As DataTable, curRow As DataRow)
        Try
            Dim dIDPart As Double
            ' The ID read here is the value that child rows must hold in the reference column used
            ' by the Select filter below.
            dIDPart = AppHelpers.DoubleConverter.ToDouble(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.RowFieldReader.GetColumnValue(curRow, AppHelpers.ManifestDataHolder.GetString2(75992))))
            ' The same Select filter runs twice, once to test whether children exist and once to
            ' loop over them. dt must not change between the two calls.
            If AppHelpers.RowSelector2.Select(dt, AppHelpers.FilterBuilder.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(400367), AppHelpers.DoubleFormatter.Format(dIDPart))).Length > AppHelpers.EnumLookup.GetInt(279132) Then

                For Each rows As DataRow In AppHelpers.RowSelector2.Select(dt, AppHelpers.FilterBuilder.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(400367), AppHelpers.DoubleFormatter.Format(dIDPart)))
                    CopyRowTree(dt, rows)
                Next

                ' Each Contains result on one field of curRow is turned into 1 or 0 and compared
                ' with a constant. The three comparisons are combined with And, so all three must
                ' hold for a row with children to be imported.
                If If(AppHelpers.StringMatcher.Contains(AppHelpers.TextNormalizer.Normalize(AppHelpers.KeyConverter.ToKey(AppHelpers.RowFieldReader.GetColumnValue(curRow, AppHelpers.ManifestDataHolder.GetString2(25774)))), AppHelpers.ManifestDataHolder.GetString2(297260)), 1, 0) = AppHelpers.EnumLookup.GetInt(279144) And If(AppHelpers.StringMatcher.Contains(AppHelpers.TextNormalizer.Normalize(AppHelpers.KeyConverter.ToKey(AppHelpers.RowFieldReader.GetColumnValue(curRow, AppHelpers.ManifestDataHolder.GetString2(25774)))), AppHelpers.TextNormalizer.NormalizeKey(AppHelpers.ManifestDataHolder.GetString2(400386))), 1, 0) = AppHelpers.EnumLookup.GetInt(279148) And If(AppHelpers.StringMatcher.Contains(AppHelpers.TextNormalizer.Normalize(AppHelpers.KeyConverter.ToKey(AppHelpers.RowFieldReader.GetColumnValue(curRow, AppHelpers.ManifestDataHolder.GetString2(25774)))), AppHelpers.TextNormalizer.NormalizeKey(AppHelpers.ManifestDataHolder.GetString2(400487))), 1, 0) = AppHelpers.EnumLookup.GetInt(279152) Then
                    AppHelpers.TableRowImporter.ImportRow(_fillTable, curRow)

                End If

            Else
                ' Rows with no children go straight into _fillTable without the three tests.
                AppHelpers.TableRowImporter.ImportRow(_fillTable, curRow)

            End If

        Catch ex As Exception
            ' Errors are caught in each call separately, so a failure stops only the subtree below
            ' that row. Its siblings and the rest of the parent's loop still run.
            AppHelpers.ErrorLogger.LogException(ex)
            AppHelpers.ErrorHandler.Recover()
        End Try
    End Sub

End Class
