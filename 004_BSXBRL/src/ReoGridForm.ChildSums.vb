' Recalculates and checks values on the ReoGrid worksheet behind this form. SumChildValues locates
' a parent's target cell through _cellMap and, if that cell's text colour marks it as computed,
' refills it with the signed sum of its sibling cells. ToColumnLetters turns a column number into
' the letter label that HasBlankCells uses to build cell addresses while it compares paired
' columns row by row. ApplyCellValues gathers qualifying cells from _selectedRange into _cellList
' and recolours them. All four read or write the same shared state: the worksheet of
' ReoGridControl1, _cellMap, _cellList and the colour fields.
Imports System.Data.OleDb
Imports System.IO
Imports System.Text
Imports BSXBRL.xbrl
Imports BSXBRL.xbrl.extension
Imports ENTITY
Imports unvell.ReoGrid
Imports unvell.ReoGrid.CellTypes
Imports unvell.ReoGrid.Events
Imports unvell.ReoGrid.Formula
Imports unvell.ReoGrid.IO
Imports unvell.ReoGrid.IO.OpenXML.Schema
Imports unvell.ReoGrid.Utility
Imports unvell.ReoGrid.Data
Imports WeifenLuo.WinFormsUI.Docking
Partial Public Class ReoGridForm
    Inherits DockContent

#Region "Custom methods"

    ''' <summary>
    ''' Recomputes the cell mapped to SBS.ParentNode for the context in nse. It returns without
    ''' change when SBS has no parent, when the parent key is absent from _cellMap, or when the
    ''' target cell's text colour differs from _highlightColor. The target is cleared first, so a
    ''' skipped write below leaves it empty rather than holding a stale total.
    ''' </summary>
    Private Sub SumChildValues(nse As ElementNode, SBS As ElementNode)
        If SBS.ParentNode Is Nothing Then Exit Sub
        ' OtherUnitItm is read once and only used together with ColStyleEnabled in the final write
        ' decision.
        Dim OtherUnitItm As Boolean = App.ManifestKeyHolder.GetInt(410756) <> 0
        ' The parent key is built from the parent's FullPath, the normalized nse.FullPath and one
        ' string replacement. The sibling keys inside the loop are built the same way, and both
        ' must stay identical in form or the _cellMap lookups stop matching.
        Dim cellKey As String = App.StringReplacer.Replace(App.FilterBuilder.BuildFilter(SBS.ParentNode.FullPath, App.TextConverter.Normalize(nse.FullPath)), App.ManifestDataHolder.GetString2(330669), App.ManifestDataHolder.GetString2(12799))

        ' ToCell is the cell address stored in _cellMap. When the key is missing it is Nothing and
        ' the whole method does nothing.
        Dim ToCell As String = App.StringConverter.ToText(App.HashLookup.GetValue(_cellMap, cellKey))
        Dim strCellContent As String = ""
        Dim SiblingCellValue As String = ""
        Dim TotalValue As Decimal = 0
        ' ColStyleEnabled keeps this starting value unless at least one sibling has non-empty
        ' content, in which case the loop reassigns it. It therefore records whether any
        ' contributor was found when the write decision is made.
        Dim ColStyleEnabled As Boolean = App.ManifestKeyHolder.GetInt(410760) <> 0
        If ToCell IsNot Nothing Then
            Dim ToCll As Cell = App.AddressedCellReader.GetCell(App.SheetAccessor2.GetCells(App.GridAccessor.GetWorksheet(ReoGridControl1)), ToCell)
            ' Only cells whose text colour equals _highlightColor are treated as computed totals.
            ' Cells with any other colour keep their user-entered value.
            If App.ObjectEqualsComparer.AreEqual(App.CellStyleColorReader.GetTextColor(App.CellStyleReader.GetStyle(ToCll)), _highlightColor) Then
                ' _isDirty is assigned before and after clearing the target. Code reading it
                ' during the SetData call sees the first value, and afterwards it holds the
                ' second, so keep the two assignments paired around the write.
                _isDirty = App.ManifestKeyHolder.GetInt(410764) <> 0
                App.CellDataWriter.SetData(ToCll, "")
                _isDirty = App.ManifestKeyHolder.GetInt(410768) <> 0

                Dim collestNode As List(Of ElementNode)
                ' When the parent's display name matches the configured name, contributors come
                ' from the whole _allNodes2 list filtered by HasParentWithDisplayName instead of
                ' the parent's direct children. The Select is an identity projection.
                If App.StringComparer.CompareString(SBS.ParentNode.DisplayName, App.ManifestDataHolder.GetString2(105699), App.ManifestKeyHolder.GetInt(410772) <> 0) = 0 Then
                    collestNode = _allNodes2.Where(Function(x) HasParentWithDisplayName(x)).Select(Function(x) x).ToList
                Else
                    collestNode = SBS.ParentNode.ChildNodes
                End If
                For Each CxtNode As ElementNode In collestNode
                    ' Each candidate's address is looked up with the same key scheme as the
                    ' target. Candidates with no mapped cell are skipped.
                    strCellContent = App.StringConverter.ToText(App.HashLookup.GetValue(_cellMap, App.StringReplacer.Replace(App.FilterBuilder.BuildFilter(CxtNode.FullPath, App.TextConverter.Normalize(nse.FullPath)), App.ManifestDataHolder.GetString2(330669), App.ManifestDataHolder.GetString2(12799))))
                    If strCellContent IsNot Nothing Then
                        Dim SblngCll As Cell = App.AddressedCellReader.GetCell(App.SheetAccessor2.GetCells(App.GridAccessor.GetWorksheet(ReoGridControl1)), strCellContent)
                        ' Content is passed through SessionState.Clean before the emptiness test,
                        ' so cells that clean to an empty string contribute nothing and do not
                        ' reassign ColStyleEnabled.
                        SiblingCellValue = App.StringConverter2.AsString(App.SessionState.Clean(App.CellDataReader.ReadContent(SblngCll)))
                        If App.StringComparer.CompareString(App.StringConverter2.AsString(SiblingCellValue), "", App.ManifestKeyHolder.GetInt(410776) <> 0) <> 0 Then
                            ColStyleEnabled = App.ManifestKeyHolder.GetInt(410780) <> 0
                            ' The cell Tag is indexed twice through late-bound access, and the
                            ' inner item is cast to ElementNode. Its TagWeight decides the sign:
                            ' one configured weight subtracts and another adds. Example: siblings
                            ' holding 100 with the adding weight and 30 with the subtracting
                            ' weight leave TotalValue at 70.
                            Dim tagIndex As Object() = New Object(App.ManifestKeyHolder.GetInt(410784) - 1) {}
                            tagIndex(App.ManifestKeyHolder.GetInt(410788)) = App.ManifestKeyHolder.GetInt(410792)
                            Dim tagItem As Object = App.LateIndexReader.InvokeGet(App.CellDataAccessor.GetTag(SblngCll), tagIndex, Nothing)
                            Dim nodeIndex As Object() = New Object(App.ManifestKeyHolder.GetInt(410796) - 1) {}
                            nodeIndex(App.ManifestKeyHolder.GetInt(410800)) = App.ManifestKeyHolder.GetInt(410804)
                            If CType(App.LateIndexReader.InvokeGet(tagItem, nodeIndex, Nothing), ElementNode).TagWeight = App.ManifestKeyHolder.GetInt(410808) Then
                                ' The running total is converted to Double, combined with the
                                ' parsed cell text, and converted back with CDec. The sum is
                                ' therefore computed with Double arithmetic.
                                TotalValue = CDec(App.DecimalAccessor.ToDouble(TotalValue) - App.NumberConverter.Format(SiblingCellValue))
                            Else
                                ' The adding branch repeats the Tag lookup with its own index
                                ' arrays. A weight that matches neither configured value leaves
                                ' TotalValue unchanged for that sibling.
                                Dim otherTagIndex As Object() = New Object(App.ManifestKeyHolder.GetInt(410812) - 1) {}
                                otherTagIndex(App.ManifestKeyHolder.GetInt(410816)) = App.ManifestKeyHolder.GetInt(410820)
                                Dim otherTagItem As Object = App.LateIndexReader.InvokeGet(App.CellDataAccessor.GetTag(SblngCll), otherTagIndex, Nothing)
                                Dim otherNodeIndex As Object() = New Object(App.ManifestKeyHolder.GetInt(410824) - 1) {}
                                otherNodeIndex(App.ManifestKeyHolder.GetInt(410828)) = App.ManifestKeyHolder.GetInt(410832)
                                If CType(App.LateIndexReader.InvokeGet(otherTagItem, otherNodeIndex, Nothing), ElementNode).TagWeight = App.ManifestKeyHolder.GetInt(410836) Then
                                    TotalValue = CDec(App.DecimalAccessor.ToDouble(TotalValue) + App.NumberConverter.Format(SiblingCellValue))
                                End If
                            End If
                        End If
                    End If
                Next

                ' The total is written only when a contributor was found and OtherUnitItm is set;
                ' otherwise the target is left cleared. `And` evaluates both flags without
                ' short-circuiting, which is harmless here because both are plain Booleans.
                If ColStyleEnabled And OtherUnitItm Then
                    ' When the normalized _reportCode matches the configured report key, the total
                    ' is suppressed for a parent whose display name equals a second configured
                    ' name. All other report codes always get the total.
                    If App.StringComparer.CompareString(App.TextNormalizer.Normalize(_reportCode), App.TextNormalizer.NormalizeKey(App.ManifestDataHolder.GetString2(491686)), App.ManifestKeyHolder.GetInt(410844) <> 0) = 0 Then
                        If App.StringComparer.CompareString(SBS.ParentNode.DisplayName, App.ManifestDataHolder.GetString2(497430), App.ManifestKeyHolder.GetInt(410848) <> 0) <> 0 Then
                            App.CellDataWriter.SetData(ToCll, TotalValue)
                        End If
                    Else
                        App.CellDataWriter.SetData(ToCll, TotalValue)
                    End If
                Else
                    ' The target was already cleared above, and this repeats the clear on the
                    ' no-total path.
                    App.CellDataWriter.SetData(ToCll, "")
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Maps a column number to its column label. Bands are tested in order with strict bounds on
    ''' both ends, and the first band containing ColNo wins. Inside a band, ColNo is shifted by that
    ''' band's offset, turned into a character and letter, then joined to the band's configured
    ''' prefix. A number outside every band falls through to a single character made directly from
    ''' ColNo.
    ''' </summary>
    Private Function ToColumnLetters(ColNo As Integer) As String
        Dim ColName As String
        If ColNo > App.ManifestKeyHolder.GetInt(410852) And ColNo < App.ManifestKeyHolder.GetInt(410856) Then
            Dim ColNum As Integer = ColNo - App.ManifestKeyHolder.GetInt(410860)
            ColName = App.TextConverter.Normalize(App.FilterBuilder.BuildFilter(App.ManifestDataHolder.GetString2(43469), App.ColumnLetterConverter.ToLetter(App.ColumnIndexConverter.ToChar(ColNum + App.ManifestKeyHolder.GetInt(410864)))))
        ElseIf ColNo > App.ManifestKeyHolder.GetInt(410868) And ColNo < App.ManifestKeyHolder.GetInt(410872) Then
            Dim ColNum As Integer = ColNo - App.ManifestKeyHolder.GetInt(410876)
            ColName = App.TextConverter.Normalize(App.FilterBuilder.BuildFilter(App.ManifestDataHolder.GetString2(43489), App.ColumnLetterConverter.ToLetter(App.ColumnIndexConverter.ToChar(ColNum + App.ManifestKeyHolder.GetInt(410880)))))
        ElseIf ColNo > App.ManifestKeyHolder.GetInt(410884) And ColNo < App.ManifestKeyHolder.GetInt(410888) Then
            Dim ColNum As Integer = ColNo - App.ManifestKeyHolder.GetInt(410892)
            ColName = App.TextConverter.Normalize(App.FilterBuilder.BuildFilter(App.ManifestDataHolder.GetString2(43513), App.ColumnLetterConverter.ToLetter(App.ColumnIndexConverter.ToChar(ColNum + App.ManifestKeyHolder.GetInt(410896)))))
        ElseIf ColNo > App.ManifestKeyHolder.GetInt(410900) And ColNo < App.ManifestKeyHolder.GetInt(410904) Then
            Dim ColNum As Integer = ColNo - App.ManifestKeyHolder.GetInt(410908)
            ColName = App.TextConverter.Normalize(App.FilterBuilder.BuildFilter(App.ManifestDataHolder.GetString2(3179), App.ColumnLetterConverter.ToLetter(App.ColumnIndexConverter.ToChar(ColNum + App.ManifestKeyHolder.GetInt(410912)))))
        ElseIf ColNo > App.ManifestKeyHolder.GetInt(410916) And ColNo < App.ManifestKeyHolder.GetInt(410920) Then
            Dim ColNum As Integer = ColNo - App.ManifestKeyHolder.GetInt(410924)
            ColName = App.TextConverter.Normalize(App.FilterBuilder.BuildFilter(App.ManifestDataHolder.GetString2(43634), App.ColumnLetterConverter.ToLetter(App.ColumnIndexConverter.ToChar(ColNum + App.ManifestKeyHolder.GetInt(410928)))))
        ElseIf ColNo > App.ManifestKeyHolder.GetInt(410932) And ColNo < App.ManifestKeyHolder.GetInt(410936) Then
            Dim ColNum As Integer = ColNo - App.ManifestKeyHolder.GetInt(410940)
            ColName = App.TextConverter.Normalize(App.FilterBuilder.BuildFilter(App.ManifestDataHolder.GetString2(43682), App.ColumnLetterConverter.ToLetter(App.ColumnIndexConverter.ToChar(ColNum + App.ManifestKeyHolder.GetInt(410944)))))
        ElseIf ColNo > App.ManifestKeyHolder.GetInt(410948) And ColNo < App.ManifestKeyHolder.GetInt(410952) Then
            Dim ColNum As Integer = ColNo - App.ManifestKeyHolder.GetInt(410956)
            ColName = App.TextConverter.Normalize(App.FilterBuilder.BuildFilter(App.ManifestDataHolder.GetString2(44524), App.ColumnLetterConverter.ToLetter(App.ColumnIndexConverter.ToChar(ColNum + App.ManifestKeyHolder.GetInt(410960)))))
        ElseIf ColNo > App.ManifestKeyHolder.GetInt(410964) And ColNo < App.ManifestKeyHolder.GetInt(410968) Then
            Dim ColNum As Integer = ColNo - App.ManifestKeyHolder.GetInt(410972)
            ColName = App.TextConverter.Normalize(App.FilterBuilder.BuildFilter(App.ManifestDataHolder.GetString2(44527), App.ColumnLetterConverter.ToLetter(App.ColumnIndexConverter.ToChar(ColNum + App.ManifestKeyHolder.GetInt(410976)))))
        ElseIf ColNo > App.ManifestKeyHolder.GetInt(410980) And ColNo < App.ManifestKeyHolder.GetInt(410984) Then
            Dim ColNum As Integer = ColNo - App.ManifestKeyHolder.GetInt(410988)
            ColName = App.TextConverter.Normalize(App.FilterBuilder.BuildFilter(App.ManifestDataHolder.GetString2(3176), App.ColumnLetterConverter.ToLetter(App.ColumnIndexConverter.ToChar(ColNum + App.ManifestKeyHolder.GetInt(410992)))))
        ElseIf ColNo > App.ManifestKeyHolder.GetInt(410996) And ColNo < App.ManifestKeyHolder.GetInt(411000) Then
            Dim ColNum As Integer = ColNo - App.ManifestKeyHolder.GetInt(411004)
            ColName = App.TextConverter.Normalize(App.FilterBuilder.BuildFilter(App.ManifestDataHolder.GetString2(44530), App.ColumnLetterConverter.ToLetter(App.ColumnIndexConverter.ToChar(ColNum + App.ManifestKeyHolder.GetInt(411008)))))
        ElseIf ColNo > App.ManifestKeyHolder.GetInt(411012) And ColNo < App.ManifestKeyHolder.GetInt(411016) Then
            Dim ColNum As Integer = ColNo - App.ManifestKeyHolder.GetInt(411020)
            ColName = App.TextConverter.Normalize(App.FilterBuilder.BuildFilter(App.ManifestDataHolder.GetString2(44533), App.ColumnLetterConverter.ToLetter(App.ColumnIndexConverter.ToChar(ColNum + App.ManifestKeyHolder.GetInt(411024)))))
        ElseIf ColNo > App.ManifestKeyHolder.GetInt(411028) And ColNo < App.ManifestKeyHolder.GetInt(411032) Then
            Dim ColNum As Integer = ColNo - App.ManifestKeyHolder.GetInt(411036)
            ColName = App.TextConverter.Normalize(App.FilterBuilder.BuildFilter(App.ManifestDataHolder.GetString2(44536), App.ColumnLetterConverter.ToLetter(App.ColumnIndexConverter.ToChar(ColNum + App.ManifestKeyHolder.GetInt(411040)))))
        ElseIf ColNo > App.ManifestKeyHolder.GetInt(411044) And ColNo < App.ManifestKeyHolder.GetInt(411048) Then
            Dim ColNum As Integer = ColNo - App.ManifestKeyHolder.GetInt(411052)
            ColName = App.TextConverter.Normalize(App.FilterBuilder.BuildFilter(App.ManifestDataHolder.GetString2(44174), App.ColumnLetterConverter.ToLetter(App.ColumnIndexConverter.ToChar(ColNum + App.ManifestKeyHolder.GetInt(411056)))))
        ElseIf ColNo > App.ManifestKeyHolder.GetInt(411060) And ColNo < App.ManifestKeyHolder.GetInt(411064) Then
            Dim ColNum As Integer = ColNo - App.ManifestKeyHolder.GetInt(411068)
            ColName = App.TextConverter.Normalize(App.FilterBuilder.BuildFilter(App.ManifestDataHolder.GetString2(44539), App.ColumnLetterConverter.ToLetter(App.ColumnIndexConverter.ToChar(ColNum + App.ManifestKeyHolder.GetInt(411072)))))
        ElseIf ColNo > App.ManifestKeyHolder.GetInt(411076) And ColNo < App.ManifestKeyHolder.GetInt(411080) Then
            Dim ColNum As Integer = ColNo - App.ManifestKeyHolder.GetInt(411084)
            ColName = App.TextConverter.Normalize(App.FilterBuilder.BuildFilter(App.ManifestDataHolder.GetString2(44542), App.ColumnLetterConverter.ToLetter(App.ColumnIndexConverter.ToChar(ColNum + App.ManifestKeyHolder.GetInt(411088)))))
        Else
            ' The fallback branch applies no offset, so ColNo itself must already be the character
            ' code to convert.
            Dim LastChar As Char = App.ColumnIndexConverter.ToChar(ColNo)
            ColName = App.CharToString.Convert(LastChar)
        End If

        Return ColName
    End Function

    ''' <summary>
    ''' Scans a range of rows and, for rows whose marker cell passes a check, compares a value from
    ''' each column headed with one key against the values in columns headed with another key. The
    ''' method returns the accumulated match flag only after a full scan without mismatches. Every
    ''' early exit, and any exception, returns result while it is still False.
    ''' </summary>
    Private Function HasBlankCells() As Boolean
        Dim result As Boolean
        Dim matched As Boolean = App.ManifestKeyHolder.GetInt(411092) <> 0
        Dim firstCol As Integer = App.ManifestKeyHolder.GetInt(411096)
        Try
            ' lastCol is the sheet's column count minus a configured amount. The column loops then
            ' add firstCol to each index, so the addresses used run from firstCol onward.
            Dim lastCol As Integer = App.ColumnCountReader.GetColumnCount(App.GridAccessor.GetWorksheet(ReoGridControl1)) - App.ManifestKeyHolder.GetInt(411100)
            ' Row bounds and step all come from configuration. Each row is handled independently,
            ' and the same matched flag carries across rows.
            For row As Integer = App.ManifestKeyHolder.GetInt(411104) To App.ManifestKeyHolder.GetInt(411176) Step App.ManifestKeyHolder.GetInt(411172)
                ' The marker cell sits in a fixed configured column on the current row. Two
                ' parameterless members are invoked late-bound on its data, and the final result
                ' is compared with a configured number to decide whether the row is checked at
                ' all.
                If App.ResultChecker.IsEqual(App.MemberInvoker2.InvokeSheetMember(App.MemberInvoker2.InvokeSheetMember(App.GridCellDataReader.GetData(App.AddressedCellReader.GetCell(App.SheetAccessor2.GetCells(App.GridAccessor.GetWorksheet(ReoGridControl1)), App.FilterBuilder.BuildFilter(App.ManifestDataHolder.GetString2(43489), App.IndexBoxer.Box(row)))), Nothing, App.ManifestDataHolder.GetString2(131201), New Object(App.ManifestKeyHolder.GetInt(411108) - 1) {}, Nothing, Nothing, Nothing), Nothing, App.ManifestDataHolder.GetString2(124805), New Object(App.ManifestKeyHolder.GetInt(411112) - 1) {}, Nothing, Nothing, Nothing), App.ManifestKeyHolder.GetInt(411116), App.ManifestKeyHolder.GetInt(411120) <> 0) Then
                    For col As Integer = App.ManifestKeyHolder.GetInt(411124) To lastCol Step App.ManifestKeyHolder.GetInt(411168)
                        ' Columns are selected by whether their header-row cell, normalized,
                        ' contains the first configured key. The header row comes from a
                        ' configured row label, not from the current row.
                        If App.StringMatcher.Contains(App.TextNormalizer.Normalize(App.KeyConverter.ToKey(App.GridCellDataReader.GetData(App.AddressedCellReader.GetCell(App.SheetAccessor2.GetCells(App.GridAccessor.GetWorksheet(ReoGridControl1)), App.FilterBuilder.BuildFilter(ToColumnLetters(firstCol + col), App.TextConverter.Normalize(App.ManifestDataHolder.GetString2(12221))))))), App.TextNormalizer.NormalizeKey(App.ManifestDataHolder.GetString2(134480))) Then
                            Dim firstValue As String = ""
                            ' The value under a first-key column must pass the numeric lookup on
                            ' its cleaned text. Otherwise the method stops immediately and returns
                            ' False without showing a message.
                            If App.TextNumberParser.Lookup(App.SessionState.Clean(App.CountChecker.Check(App.KeyConverter.ToKey(App.GridCellDataReader.GetData(App.AddressedCellReader.GetCell(App.SheetAccessor2.GetCells(App.GridAccessor.GetWorksheet(ReoGridControl1)), App.FilterBuilder.BuildFilter(ToColumnLetters(firstCol + col), App.IndexBoxer.Box(row)))))))) = App.ManifestKeyHolder.GetConstant(411128) Then
                                ' Only a configured substring of the first-key column's value is
                                ' kept for comparison against the other columns.
                                firstValue = App.SubstringExtractor.Extract(App.KeyConverter.ToKey(App.GridCellDataReader.GetData(App.AddressedCellReader.GetCell(App.SheetAccessor2.GetCells(App.GridAccessor.GetWorksheet(ReoGridControl1)), App.FilterBuilder.BuildFilter(ToColumnLetters(firstCol + col), App.IndexBoxer.Box(row))))), App.ManifestKeyHolder.GetInt(411136), App.ManifestKeyHolder.GetInt(411140))
                            Else
                                matched = App.ManifestKeyHolder.GetInt(411144) <> 0
                                Return result
                            End If
                            ' Every column whose header contains the second key is compared with
                            ' firstValue on the same row. The first mismatch shows a message and
                            ' returns False, and later columns and rows are not examined.
                            For otherCol As Integer = App.ManifestKeyHolder.GetInt(411148) To lastCol Step App.ManifestKeyHolder.GetInt(411164)
                                If App.StringMatcher.Contains(App.TextNormalizer.Normalize(App.KeyConverter.ToKey(App.GridCellDataReader.GetData(App.AddressedCellReader.GetCell(App.SheetAccessor2.GetCells(App.GridAccessor.GetWorksheet(ReoGridControl1)), App.FilterBuilder.BuildFilter(ToColumnLetters(firstCol + otherCol), App.TextConverter.Normalize(App.ManifestDataHolder.GetString2(12221))))))), App.TextNormalizer.NormalizeKey(App.ManifestDataHolder.GetString2(131630))) Then
                                    Dim otherValue As String = App.KeyConverter.ToKey(App.GridCellDataReader.GetData(App.AddressedCellReader.GetCell(App.SheetAccessor2.GetCells(App.GridAccessor.GetWorksheet(ReoGridControl1)), App.FilterBuilder.BuildFilter(ToColumnLetters(firstCol + otherCol), App.IndexBoxer.Box(row)))))
                                    If App.StringComparer.CompareString(firstValue, otherValue, App.ManifestKeyHolder.GetInt(411152) <> 0) = 0 Then
                                        matched = App.ManifestKeyHolder.GetInt(411156) <> 0
                                    Else
                                        matched = App.ManifestKeyHolder.GetInt(411160) <> 0
                                        App.MessageDisplayer.Show(App.ManifestDataHolder.GetString2(136762))
                                        Return result
                                    End If
                                End If
                            Next
                        End If
                    Next
                End If
            Next
            ' result takes the match flag only when every row and column has been scanned. The
            ' early returns above skip this assignment.
            result = matched
        Catch ex As Exception
            ' Exceptions are shown to the user rather than rethrown, and the method then returns
            ' result in whatever state it was left.
            App.SessionState.ShowError(App.ExceptionFormatter.FormatMessage(ex))
        End Try
        Return result
    End Function

    ''' <summary>
    ''' Rebuilds _cellList from the selected range and highlights the collected cells. It returns
    ''' the configured success flag only when more than a configured number of cells were collected;
    ''' otherwise it returns the initial value.
    ''' </summary>
    Private Function ApplyCellValues() As Boolean
        Dim result As Boolean
        Dim checkAll As Boolean
        Dim selectedCells As List(Of Cell)
        Try
            result = App.ManifestKeyHolder.GetInt(411180) <> 0
            ' _cellList is cleared on every call, so it never carries keys from a previous run.
            App.ListClearer.Clear(_cellList)
            ' checkAll comes from configuration masked to its low byte, and it is overridden when
            ' _viewMode equals a configured mode. When it is false, cells whose node has a
            ' configured ElementName are skipped.
            checkAll = (App.ManifestKeyHolder.GetInt(411184) And &HFF) <> 0
            If _viewMode = App.ManifestKeyHolder.GetInt(411188) Then
                checkAll = (App.ManifestKeyHolder.GetInt(411192) And &HFF) <> 0
            End If
            Dim rangeCells As Worksheet.CellCollection = App.CellCollector.GetCells(_selectedRange)
            ' Only cells passing HasNonEmptyValueM are visited, ordered by GetCellIndex. That
            ' order is the order in which keys enter _cellList and are later recoloured.
            selectedCells = rangeCells.Where(Function(c) HasNonEmptyValueM(c)).OrderBy(Function(c) GetCellIndex(c)).Select(Function(c) c).ToList
            For Each currentCell As Cell In selectedCells
                ' A cell qualifies only when its resolved node's DataType matches the configured
                ' type and its text colour equals the _autoColour value. All other cells are
                ' neither collected nor recoloured.
                If App.StringComparer.CompareString(ResolveElementNode(currentCell).DataType, App.ManifestDataHolder.GetString2(135336), App.ManifestKeyHolder.GetInt(411196) <> 0) = 0 Then
                    If App.ColorEqualityChecker.Compare(App.CellStyleColorReader.GetTextColor(App.CellStyleReader.GetStyle(currentCell)), App.SolidColorConverter.ToSolidColor(App.ArgbColorFactory.ToColor(_autoColour))) Then
                        If Not checkAll Then
                            Dim tagIndex As Object() = New Object(App.ManifestKeyHolder.GetInt(411200) - 1) {}
                            tagIndex(App.ManifestKeyHolder.GetInt(411204)) = App.ManifestKeyHolder.GetInt(411208)
                            Dim tagItem As Object = App.LateIndexReader.InvokeGet(App.CellDataAccessor.GetTag(currentCell), tagIndex, Nothing)
                            Dim nodeIndex As Object() = New Object(App.ManifestKeyHolder.GetInt(411212) - 1) {}
                            nodeIndex(App.ManifestKeyHolder.GetInt(411216)) = App.ManifestKeyHolder.GetInt(411220)
                            If App.StringComparer.CompareString(CType(App.LateIndexReader.InvokeGet(tagItem, nodeIndex, Nothing), ElementNode).ElementName, App.ManifestDataHolder.GetString2(105699), App.ManifestKeyHolder.GetInt(411224) <> 0) <> 0 Then
                                ' A qualifying cell whose numeric content is above the configured
                                ' threshold has its key added to _cellList. A cell at or below the
                                ' threshold gets the ColorFactory3 background instead.
                                If App.NumberConverter.Format(App.CellDataReader.ReadContent(currentCell)) > App.ManifestKeyHolder.GetConstant(411228) Then
                                    App.ListIndexer.Add(_cellList, App.ItemKeyResolver.GetKey(currentCell))
                                Else
                                    App.StyleBackColorSetter.SetBackColor(App.CellStyleReader.GetStyle(currentCell), App.GridSolidColorMaker.ToSolidColor(App.ColorFactory3.Create()))
                                End If
                            End If
                        ElseIf App.NumberConverter.Format(App.CellDataReader.ReadContent(currentCell)) > App.ManifestKeyHolder.GetConstant(411236) Then
                            App.ListIndexer.Add(_cellList, App.ItemKeyResolver.GetKey(currentCell))
                        Else
                            App.StyleBackColorSetter.SetBackColor(App.CellStyleReader.GetStyle(currentCell), App.GridSolidColorMaker.ToSolidColor(App.ColorFactory3.Create()))
                        End If
                    End If
                End If
            Next
            ' Collected cells are highlighted only when the count exceeds a configured minimum.
            ' Below that, the list stays filled but unstyled and result keeps its initial value.
            If App.ListCounter.GetCount(_cellList) > App.ManifestKeyHolder.GetInt(411244) Then
                For index As Integer = App.ManifestKeyHolder.GetInt(411252) To App.ListCounter.GetCount(_cellList) - App.ManifestKeyHolder.GetInt(411248) Step App.ManifestKeyHolder.GetInt(411304)
                    Dim sheetCells As Worksheet.CellCollection = App.SheetAccessor2.GetCells(App.GridAccessor.GetWorksheet(ReoGridControl1))
                    Dim memberName As String = App.ManifestDataHolder.GetString2(334167)
                    Dim args As Object() = New Object(App.ManifestKeyHolder.GetInt(411256) - 1) {}
                    ' list refers to _cellList itself, so when the late-bound call reports the
                    ' argument as copied back, the stored key is replaced in place at the same
                    ' position.
                    Dim list As ArrayList = _cellList
                    Dim position As Integer = index
                    args(App.ManifestKeyHolder.GetInt(411260)) = App.IndexedItemReader.GetItem(list, position)
                    Dim copyBack As Boolean() = New Boolean(App.ManifestKeyHolder.GetInt(411264) - 1) {}
                    copyBack(App.ManifestKeyHolder.GetInt(411268)) = App.ManifestKeyHolder.GetInt(411272) <> 0
                    ' The stored key is passed to a member of the sheet's cell collection, invoked
                    ' late-bound by name, to obtain the cell object that is then styled.
                    Dim cellObject As Object = App.MemberInvoker2.InvokeSheetMember(sheetCells, Nothing, memberName, args, Nothing, Nothing, copyBack)
                    If copyBack(App.ManifestKeyHolder.GetInt(411276)) Then
                        App.IndexedItemWriter.SetItem(list, position, App.ValueUnwrapper.GetObject(App.ValueUnwrapper.GetObject(args(App.ManifestKeyHolder.GetInt(411280)))))
                    End If
                    ' A parameterless style member is read from the cell object, and then a named
                    ' setter on that style is given the AlertStyle colour through a late-bound
                    ' set.
                    Dim styleObject As Object = App.MemberInvoker2.InvokeSheetMember(cellObject, Nothing, App.ManifestDataHolder.GetString2(377285), New Object(App.ManifestKeyHolder.GetInt(411284) - 1) {}, Nothing, Nothing, Nothing)
                    Dim setterName As String = App.ManifestDataHolder.GetString2(497473)
                    Dim setterArgs As Object() = New Object(App.ManifestKeyHolder.GetInt(411288) - 1) {}
                    setterArgs(App.ManifestKeyHolder.GetInt(411292)) = App.AlertStyle.GetColor()
                    App.LateComplexSetter.Invoke(styleObject, Nothing, setterName, setterArgs, Nothing, Nothing, App.ManifestKeyHolder.GetInt(411296) <> 0, App.ManifestKeyHolder.GetInt(411300) <> 0)
                Next
                result = App.ManifestKeyHolder.GetInt(411308) <> 0
            End If
        Catch ex As Exception
            ' The error message is prefixed with a configured string before it is shown. result
            ' stays at the value it had when the exception was thrown.
            App.SessionState.ShowError(App.FilterBuilder.BuildFilter(App.ManifestDataHolder.GetString2(497492), App.ExceptionFormatter.FormatMessage(ex)))
        End Try
        Return result
    End Function

#End Region


End Class
