' Handles a change to a worksheet cell on a docked grid form. It records the change, and while the
' form's _isDirty flag is set it propagates the edited value, marks pending changes, updates row
' totals or runs per-cell processing, then fills a range next to the cell. _reportCode and
' _viewMode select one of twelve copy blocks. Each block reads the cell's ElementNode through two
' late-bound index steps and, when its DisplayName matches, writes the edited value into filtered
' cells of _selectedRange. Later steps depend on the node's DataType and ElementName. Two Try
' blocks log and recover from failures in their own steps so those failures do not propagate.
Imports Brasatia.CGST.DALC
Imports Brasatia.CGST.ENTITY
Imports unvell.ReoGrid
Imports unvell.ReoGrid.Events
Imports App

Partial Public Class ReoGridForm
    Inherits WeifenLuo.WinFormsUI.Docking.DockContent

    ''' <summary>
    ''' Runs for a cell event raised by a Worksheet. Only the HasChanges check casts sender to
    ''' Worksheet, and it does so inside a Try, so a sender of another type is logged there instead
    ''' of stopping the handler.
    ''' </summary>
    Private Sub ProcessCellChange(sender As Object, e As CellEventArgs)
        ' scope carries the event args into the IsTargetCell methods that serve as Where filters
        ' below. It must be filled before those queries run, and ToList runs them immediately.
        Dim scope As New CellArgsScope()
        scope.CellArgs = e
        ' Tracking runs before the _isDirty test, so every cell event reaching this handler is
        ' recorded, even when nothing else happens.
        ChangeTracker.Track(EventCellReader.GetCell(e))
        ' All further work depends on _isDirty. When it is False the handler only records the
        ' change.
        If _isDirty Then
            ' The form's report code is passed through Normalize and the expected code through
            ' NormalizeKey before comparing. A result of 0 counts as a match and selects this
            ' branch.
            If AppHelpers.StringComparer.CompareString(TextNormalizer.Normalize(_reportCode), TextNormalizer.NormalizeKey(ManifestDataHolder.GetString2(29074)), EnumLookup.GetInt(404600) <> 0) = 0 Then
                ' Within each report code, view mode 0 and one looked-up view mode each get their
                ' own copy of the propagation block. The copies differ only in which IsTargetCell
                ' filter chooses the cells.
                If _viewMode = 0 Then
                    ' The node is reached through two late-bound index reads. The cell's Data
                    ' object, indexed with an argument array, gives a row object, and indexing
                    ' that object again gives the value cast to ElementNode.
                    Dim elementData1 As Object = CellDataAccessor.GetData(EventCellReader.GetCell(e))
                    ' VB array bounds name the last index, so New Object(n - 1) has n slots. For n
                    ' = 1 that is a single slot at index 0. The slot filled on the next line is
                    ' the index passed to the late-bound read.
                    Dim lookupArgs1 As Object() = New Object(EnumLookup.GetInt(404604) - 1) {}
                    lookupArgs1(EnumLookup.GetInt(404608)) = EnumLookup.GetInt(404612)
                    ' The late-bound read is resolved at runtime, so a Data object of an
                    ' unexpected shape fails here or at the ElementNode cast, not at compile time.
                    Dim rowData1 As Object = LateIndexReader.InvokeGet(elementData1, lookupArgs1, Nothing)
                    Dim nodeArgs1 As Object() = New Object(EnumLookup.GetInt(404616) - 1) {}
                    nodeArgs1(EnumLookup.GetInt(404620)) = EnumLookup.GetInt(404624)
                    ' In this branch DisplayName is compared exactly as read, without Normalize.
                    ' The Boolean third argument comes from a lookup, not a literal.
                    If AppHelpers.StringComparer.CompareString(CType(LateIndexReader.InvokeGet(rowData1, nodeArgs1, Nothing), ElementNode).DisplayName, ManifestDataHolder.GetString2(491032), EnumLookup.GetInt(404628) <> 0) = 0 Then
                        ' Cells of _selectedRange are filtered, passed through PassThroughCell and
                        ' copied into a list. Copying means the range has been fully enumerated
                        ' before any write below changes a cell.
                        Dim targetCells1 As List(Of Cell) = CType(CellCollector.GetCells(_selectedRange), IEnumerable(Of Cell)).Where(Function(c) scope.IsTargetCell1(c)).Select(Function(c) CellSelectorCache.Instance.PassThroughCell(c)).ToList()
                        ' VB evaluates the start, end and step once on entry, so the count of
                        ' targetCells1 is fixed before the first write.
                        For index1 As Integer = EnumLookup.GetInt(404636) To ListCounter3.Count(targetCells1) - EnumLookup.GetInt(404632) Step EnumLookup.GetInt(404648)
                            ' _isDirty gets one looked-up value just before each write and another
                            ' just after it. If writing a cell raises this handler again, the
                            ' nested call tests the first value at its own _isDirty check.
                            _isDirty = EnumLookup.GetInt(404640) <> 0
                            ' The source value is re-read from the edited cell and unwrapped with
                            ' ValueUnwrapper on every pass. Each target therefore receives the
                            ' same value, unless a write changes the edited cell itself.
                            CellDataWriter.SetData(CellListReader.ItemAt(targetCells1, index1), ValueUnwrapper.GetObject(GridCellDataReader.GetValue(EventCellReader.GetCell(e))))
                            _isDirty = EnumLookup.GetInt(404644) <> 0
                        Next
                    End If
                ElseIf _viewMode = EnumLookup.GetInt(404652) Then
                    ' Same sequence as the view-mode 0 copy above; only the IsTargetCell2 filter
                    ' differs.
                    Dim elementData2 As Object = CellDataAccessor.GetData(EventCellReader.GetCell(e))
                    Dim lookupArgs2 As Object() = New Object(EnumLookup.GetInt(404656) - 1) {}
                    lookupArgs2(EnumLookup.GetInt(404660)) = EnumLookup.GetInt(404664)
                    Dim rowData2 As Object = LateIndexReader.InvokeGet(elementData2, lookupArgs2, Nothing)
                    Dim nodeArgs2 As Object() = New Object(EnumLookup.GetInt(404668) - 1) {}
                    nodeArgs2(EnumLookup.GetInt(404672)) = EnumLookup.GetInt(404676)
                    If AppHelpers.StringComparer.CompareString(CType(LateIndexReader.InvokeGet(rowData2, nodeArgs2, Nothing), ElementNode).DisplayName, ManifestDataHolder.GetString2(491032), EnumLookup.GetInt(404680) <> 0) = 0 Then
                        Dim targetCells2 As List(Of Cell) = CType(CellCollector.GetCells(_selectedRange), IEnumerable(Of Cell)).Where(Function(c) scope.IsTargetCell2(c)).Select(Function(c) CellSelectorCache.Instance.PassThroughCell(c)).ToList()
                        For index2 As Integer = EnumLookup.GetInt(404688) To ListCounter3.Count(targetCells2) - EnumLookup.GetInt(404684) Step EnumLookup.GetInt(404700)
                            _isDirty = EnumLookup.GetInt(404692) <> 0
                            CellDataWriter.SetData(CellListReader.ItemAt(targetCells2, index2), ValueUnwrapper.GetObject(GridCellDataReader.GetValue(EventCellReader.GetCell(e))))
                            _isDirty = EnumLookup.GetInt(404696) <> 0
                        Next
                    End If
                End If
            ElseIf AppHelpers.StringComparer.CompareString(TextNormalizer.Normalize(_reportCode), TextNormalizer.NormalizeKey(ManifestDataHolder.GetString2(491135)), EnumLookup.GetInt(404704) <> 0) = 0 Then
                If _viewMode = 0 Then
                    Dim elementData3 As Object = CellDataAccessor.GetData(EventCellReader.GetCell(e))
                    Dim lookupArgs3 As Object() = New Object(EnumLookup.GetInt(404708) - 1) {}
                    lookupArgs3(EnumLookup.GetInt(404712)) = EnumLookup.GetInt(404716)
                    Dim rowData3 As Object = LateIndexReader.InvokeGet(elementData3, lookupArgs3, Nothing)
                    Dim nodeArgs3 As Object() = New Object(EnumLookup.GetInt(404720) - 1) {}
                    nodeArgs3(EnumLookup.GetInt(404724)) = EnumLookup.GetInt(404728)
                    ' Unlike the first report code, this test passes DisplayName through
                    ' TextNormalizer.Normalize before matching, so the node name is compared in
                    ' its normalized form.
                    If AppHelpers.StringComparer.CompareString(TextNormalizer.Normalize(CType(LateIndexReader.InvokeGet(rowData3, nodeArgs3, Nothing), ElementNode).DisplayName), ManifestDataHolder.GetString2(491275), EnumLookup.GetInt(404732) <> 0) = 0 Then
                        ' Targets for this branch come from the IsTargetCell3 filter. The loop and
                        ' the _isDirty handling around each write match the first block.
                        Dim targetCells3 As List(Of Cell) = CType(CellCollector.GetCells(_selectedRange), IEnumerable(Of Cell)).Where(Function(c) scope.IsTargetCell3(c)).Select(Function(c) CellSelectorCache.Instance.PassThroughCell(c)).ToList()
                        For index3 As Integer = EnumLookup.GetInt(404740) To ListCounter3.Count(targetCells3) - EnumLookup.GetInt(404736) Step EnumLookup.GetInt(404752)
                            _isDirty = EnumLookup.GetInt(404744) <> 0
                            CellDataWriter.SetData(CellListReader.ItemAt(targetCells3, index3), ValueUnwrapper.GetObject(GridCellDataReader.GetValue(EventCellReader.GetCell(e))))
                            _isDirty = EnumLookup.GetInt(404748) <> 0
                        Next
                    End If
                ElseIf _viewMode = EnumLookup.GetInt(404756) Then
                    Dim elementData4 As Object = CellDataAccessor.GetData(EventCellReader.GetCell(e))
                    Dim lookupArgs4 As Object() = New Object(EnumLookup.GetInt(404760) - 1) {}
                    lookupArgs4(EnumLookup.GetInt(404764)) = EnumLookup.GetInt(404768)
                    Dim rowData4 As Object = LateIndexReader.InvokeGet(elementData4, lookupArgs4, Nothing)
                    Dim nodeArgs4 As Object() = New Object(EnumLookup.GetInt(404772) - 1) {}
                    nodeArgs4(EnumLookup.GetInt(404776)) = EnumLookup.GetInt(404780)
                    If AppHelpers.StringComparer.CompareString(TextNormalizer.Normalize(CType(LateIndexReader.InvokeGet(rowData4, nodeArgs4, Nothing), ElementNode).DisplayName), ManifestDataHolder.GetString2(491275), EnumLookup.GetInt(404784) <> 0) = 0 Then
                        Dim targetCells4 As List(Of Cell) = CType(CellCollector.GetCells(_selectedRange), IEnumerable(Of Cell)).Where(Function(c) scope.IsTargetCell4(c)).Select(Function(c) CellSelectorCache.Instance.PassThroughCell(c)).ToList()
                        For index4 As Integer = EnumLookup.GetInt(404792) To ListCounter3.Count(targetCells4) - EnumLookup.GetInt(404788) Step EnumLookup.GetInt(404804)
                            _isDirty = EnumLookup.GetInt(404796) <> 0
                            CellDataWriter.SetData(CellListReader.ItemAt(targetCells4, index4), ValueUnwrapper.GetObject(GridCellDataReader.GetValue(EventCellReader.GetCell(e))))
                            _isDirty = EnumLookup.GetInt(404800) <> 0
                        Next
                    End If
                End If
            ElseIf AppHelpers.StringComparer.CompareString(TextNormalizer.Normalize(_reportCode), TextNormalizer.NormalizeKey(ManifestDataHolder.GetString2(30716)), EnumLookup.GetInt(404808) <> 0) = 0 Then
                If _viewMode = 0 Then
                    Dim elementData5 As Object = CellDataAccessor.GetData(EventCellReader.GetCell(e))
                    Dim lookupArgs5 As Object() = New Object(EnumLookup.GetInt(404812) - 1) {}
                    lookupArgs5(EnumLookup.GetInt(404816)) = EnumLookup.GetInt(404820)
                    Dim rowData5 As Object = LateIndexReader.InvokeGet(elementData5, lookupArgs5, Nothing)
                    Dim nodeArgs5 As Object() = New Object(EnumLookup.GetInt(404824) - 1) {}
                    nodeArgs5(EnumLookup.GetInt(404828)) = EnumLookup.GetInt(404832)
                    If AppHelpers.StringComparer.CompareString(TextNormalizer.Normalize(CType(LateIndexReader.InvokeGet(rowData5, nodeArgs5, Nothing), ElementNode).DisplayName), ManifestDataHolder.GetString2(491360), EnumLookup.GetInt(404836) <> 0) = 0 Then
                        Dim targetCells5 As List(Of Cell) = CType(CellCollector.GetCells(_selectedRange), IEnumerable(Of Cell)).Where(Function(c) scope.IsTargetCell5(c)).Select(Function(c) CellSelectorCache.Instance.PassThroughCell(c)).ToList()
                        For index5 As Integer = EnumLookup.GetInt(404844) To ListCounter3.Count(targetCells5) - EnumLookup.GetInt(404840) Step EnumLookup.GetInt(404856)
                            _isDirty = EnumLookup.GetInt(404848) <> 0
                            CellDataWriter.SetData(CellListReader.ItemAt(targetCells5, index5), ValueUnwrapper.GetObject(GridCellDataReader.GetValue(EventCellReader.GetCell(e))))
                            _isDirty = EnumLookup.GetInt(404852) <> 0
                        Next
                    End If
                ElseIf _viewMode = EnumLookup.GetInt(404860) Then
                    Dim elementData6 As Object = CellDataAccessor.GetData(EventCellReader.GetCell(e))
                    Dim lookupArgs6 As Object() = New Object(EnumLookup.GetInt(404864) - 1) {}
                    lookupArgs6(EnumLookup.GetInt(404868)) = EnumLookup.GetInt(404872)
                    Dim rowData6 As Object = LateIndexReader.InvokeGet(elementData6, lookupArgs6, Nothing)
                    Dim nodeArgs6 As Object() = New Object(EnumLookup.GetInt(404876) - 1) {}
                    nodeArgs6(EnumLookup.GetInt(404880)) = EnumLookup.GetInt(404884)
                    If AppHelpers.StringComparer.CompareString(TextNormalizer.Normalize(CType(LateIndexReader.InvokeGet(rowData6, nodeArgs6, Nothing), ElementNode).DisplayName), ManifestDataHolder.GetString2(491360), EnumLookup.GetInt(404888) <> 0) = 0 Then
                        Dim targetCells6 As List(Of Cell) = CType(CellCollector.GetCells(_selectedRange), IEnumerable(Of Cell)).Where(Function(c) scope.IsTargetCell6(c)).Select(Function(c) CellSelectorCache.Instance.PassThroughCell(c)).ToList()
                        For index6 As Integer = EnumLookup.GetInt(404896) To ListCounter3.Count(targetCells6) - EnumLookup.GetInt(404892) Step EnumLookup.GetInt(404908)
                            _isDirty = EnumLookup.GetInt(404900) <> 0
                            CellDataWriter.SetData(CellListReader.ItemAt(targetCells6, index6), ValueUnwrapper.GetObject(GridCellDataReader.GetValue(EventCellReader.GetCell(e))))
                            _isDirty = EnumLookup.GetInt(404904) <> 0
                        Next
                    End If
                End If
            ElseIf AppHelpers.StringComparer.CompareString(TextNormalizer.Normalize(_reportCode), TextNormalizer.NormalizeKey(ManifestDataHolder.GetString2(30132)), EnumLookup.GetInt(404912) <> 0) = 0 Then
                If _viewMode = 0 Then
                    Dim elementData7 As Object = CellDataAccessor.GetData(EventCellReader.GetCell(e))
                    Dim lookupArgs7 As Object() = New Object(EnumLookup.GetInt(404916) - 1) {}
                    lookupArgs7(EnumLookup.GetInt(404920)) = EnumLookup.GetInt(404924)
                    Dim rowData7 As Object = LateIndexReader.InvokeGet(elementData7, lookupArgs7, Nothing)
                    Dim nodeArgs7 As Object() = New Object(EnumLookup.GetInt(404928) - 1) {}
                    nodeArgs7(EnumLookup.GetInt(404932)) = EnumLookup.GetInt(404936)
                    If AppHelpers.StringComparer.CompareString(CType(LateIndexReader.InvokeGet(rowData7, nodeArgs7, Nothing), ElementNode).DisplayName, ManifestDataHolder.GetString2(491449), EnumLookup.GetInt(404940) <> 0) = 0 Then
                        Dim targetCells7 As List(Of Cell) = CType(CellCollector.GetCells(_selectedRange), IEnumerable(Of Cell)).Where(Function(c) scope.IsTargetCell7(c)).Select(Function(c) CellSelectorCache.Instance.PassThroughCell(c)).ToList()
                        For index7 As Integer = EnumLookup.GetInt(404948) To ListCounter3.Count(targetCells7) - EnumLookup.GetInt(404944) Step EnumLookup.GetInt(404960)
                            _isDirty = EnumLookup.GetInt(404952) <> 0
                            CellDataWriter.SetData(CellListReader.ItemAt(targetCells7, index7), ValueUnwrapper.GetObject(GridCellDataReader.GetValue(EventCellReader.GetCell(e))))
                            _isDirty = EnumLookup.GetInt(404956) <> 0
                        Next
                    End If
                ElseIf _viewMode = EnumLookup.GetInt(404964) Then
                    Dim elementData8 As Object = CellDataAccessor.GetData(EventCellReader.GetCell(e))
                    Dim lookupArgs8 As Object() = New Object(EnumLookup.GetInt(404968) - 1) {}
                    lookupArgs8(EnumLookup.GetInt(404972)) = EnumLookup.GetInt(404976)
                    Dim rowData8 As Object = LateIndexReader.InvokeGet(elementData8, lookupArgs8, Nothing)
                    Dim nodeArgs8 As Object() = New Object(EnumLookup.GetInt(404980) - 1) {}
                    nodeArgs8(EnumLookup.GetInt(404984)) = EnumLookup.GetInt(404988)
                    If AppHelpers.StringComparer.CompareString(CType(LateIndexReader.InvokeGet(rowData8, nodeArgs8, Nothing), ElementNode).DisplayName, ManifestDataHolder.GetString2(491449), EnumLookup.GetInt(404992) <> 0) = 0 Then
                        ' The IsTargetCell8 filter picks the cells for this view mode; otherwise
                        ' the block is identical to the one above.
                        Dim targetCells8 As List(Of Cell) = CType(CellCollector.GetCells(_selectedRange), IEnumerable(Of Cell)).Where(Function(c) scope.IsTargetCell8(c)).Select(Function(c) CellSelectorCache.Instance.PassThroughCell(c)).ToList()
                        For index8 As Integer = EnumLookup.GetInt(405000) To ListCounter3.Count(targetCells8) - EnumLookup.GetInt(404996) Step EnumLookup.GetInt(405012)
                            _isDirty = EnumLookup.GetInt(405004) <> 0
                            CellDataWriter.SetData(CellListReader.ItemAt(targetCells8, index8), ValueUnwrapper.GetObject(GridCellDataReader.GetValue(EventCellReader.GetCell(e))))
                            _isDirty = EnumLookup.GetInt(405008) <> 0
                        Next
                    End If
                End If
            ElseIf AppHelpers.StringComparer.CompareString(TextNormalizer.Normalize(_reportCode), TextNormalizer.NormalizeKey(ManifestDataHolder.GetString2(29596)), EnumLookup.GetInt(405016) <> 0) = 0 Then
                If _viewMode = 0 Then
                    Dim elementData9 As Object = CellDataAccessor.GetData(EventCellReader.GetCell(e))
                    Dim lookupArgs9 As Object() = New Object(EnumLookup.GetInt(405020) - 1) {}
                    lookupArgs9(EnumLookup.GetInt(405024)) = EnumLookup.GetInt(405028)
                    Dim rowData9 As Object = LateIndexReader.InvokeGet(elementData9, lookupArgs9, Nothing)
                    Dim nodeArgs9 As Object() = New Object(EnumLookup.GetInt(405032) - 1) {}
                    nodeArgs9(EnumLookup.GetInt(405036)) = EnumLookup.GetInt(405040)
                    If AppHelpers.StringComparer.CompareString(CType(LateIndexReader.InvokeGet(rowData9, nodeArgs9, Nothing), ElementNode).DisplayName, ManifestDataHolder.GetString2(491530), EnumLookup.GetInt(405044) <> 0) = 0 Then
                        Dim targetCells9 As List(Of Cell) = CType(CellCollector.GetCells(_selectedRange), IEnumerable(Of Cell)).Where(Function(c) scope.IsTargetCell9(c)).Select(Function(c) CellSelectorCache.Instance.PassThroughCell(c)).ToList()
                        For index9 As Integer = EnumLookup.GetInt(405052) To ListCounter3.Count(targetCells9) - EnumLookup.GetInt(405048) Step EnumLookup.GetInt(405064)
                            _isDirty = EnumLookup.GetInt(405056) <> 0
                            CellDataWriter.SetData(CellListReader.ItemAt(targetCells9, index9), ValueUnwrapper.GetObject(GridCellDataReader.GetValue(EventCellReader.GetCell(e))))
                            _isDirty = EnumLookup.GetInt(405060) <> 0
                        Next
                    End If
                ElseIf _viewMode = EnumLookup.GetInt(405068) Then
                    Dim elementData10 As Object = CellDataAccessor.GetData(EventCellReader.GetCell(e))
                    Dim lookupArgs10 As Object() = New Object(EnumLookup.GetInt(405072) - 1) {}
                    lookupArgs10(EnumLookup.GetInt(405076)) = EnumLookup.GetInt(405080)
                    Dim rowData10 As Object = LateIndexReader.InvokeGet(elementData10, lookupArgs10, Nothing)
                    Dim nodeArgs10 As Object() = New Object(EnumLookup.GetInt(405084) - 1) {}
                    nodeArgs10(EnumLookup.GetInt(405088)) = EnumLookup.GetInt(405092)
                    If AppHelpers.StringComparer.CompareString(CType(LateIndexReader.InvokeGet(rowData10, nodeArgs10, Nothing), ElementNode).DisplayName, ManifestDataHolder.GetString2(491530), EnumLookup.GetInt(405096) <> 0) = 0 Then
                        Dim targetCells10 As List(Of Cell) = CType(CellCollector.GetCells(_selectedRange), IEnumerable(Of Cell)).Where(Function(c) scope.IsTargetCell10(c)).Select(Function(c) CellSelectorCache.Instance.PassThroughCell(c)).ToList()
                        For index10 As Integer = EnumLookup.GetInt(405104) To ListCounter3.Count(targetCells10) - EnumLookup.GetInt(405100) Step EnumLookup.GetInt(405116)
                            _isDirty = EnumLookup.GetInt(405108) <> 0
                            CellDataWriter.SetData(CellListReader.ItemAt(targetCells10, index10), ValueUnwrapper.GetObject(GridCellDataReader.GetValue(EventCellReader.GetCell(e))))
                            _isDirty = EnumLookup.GetInt(405112) <> 0
                        Next
                    End If
                End If
            ElseIf AppHelpers.StringComparer.CompareString(TextNormalizer.Normalize(_reportCode), TextNormalizer.NormalizeKey(ManifestDataHolder.GetString2(29392)), EnumLookup.GetInt(405120) <> 0) = 0 Then
                If _viewMode = 0 Then
                    Dim elementData11 As Object = CellDataAccessor.GetData(EventCellReader.GetCell(e))
                    Dim lookupArgs11 As Object() = New Object(EnumLookup.GetInt(405124) - 1) {}
                    lookupArgs11(EnumLookup.GetInt(405128)) = EnumLookup.GetInt(405132)
                    Dim rowData11 As Object = LateIndexReader.InvokeGet(elementData11, lookupArgs11, Nothing)
                    Dim nodeArgs11 As Object() = New Object(EnumLookup.GetInt(405136) - 1) {}
                    nodeArgs11(EnumLookup.GetInt(405140)) = EnumLookup.GetInt(405144)
                    If AppHelpers.StringComparer.CompareString(CType(LateIndexReader.InvokeGet(rowData11, nodeArgs11, Nothing), ElementNode).DisplayName, ManifestDataHolder.GetString2(491593), EnumLookup.GetInt(405148) <> 0) = 0 Then
                        Dim targetCells11 As List(Of Cell) = CType(CellCollector.GetCells(_selectedRange), IEnumerable(Of Cell)).Where(Function(c) scope.IsTargetCell11(c)).Select(Function(c) CellSelectorCache.Instance.PassThroughCell(c)).ToList()
                        For index11 As Integer = EnumLookup.GetInt(405156) To ListCounter3.Count(targetCells11) - EnumLookup.GetInt(405152) Step EnumLookup.GetInt(405168)
                            _isDirty = EnumLookup.GetInt(405160) <> 0
                            CellDataWriter.SetData(CellListReader.ItemAt(targetCells11, index11), ValueUnwrapper.GetObject(GridCellDataReader.GetValue(EventCellReader.GetCell(e))))
                            _isDirty = EnumLookup.GetInt(405164) <> 0
                        Next
                    End If
                ElseIf _viewMode = EnumLookup.GetInt(405172) Then
                    Dim elementData12 As Object = CellDataAccessor.GetData(EventCellReader.GetCell(e))
                    Dim lookupArgs12 As Object() = New Object(EnumLookup.GetInt(405176) - 1) {}
                    lookupArgs12(EnumLookup.GetInt(405180)) = EnumLookup.GetInt(405184)
                    Dim rowData12 As Object = LateIndexReader.InvokeGet(elementData12, lookupArgs12, Nothing)
                    Dim nodeArgs12 As Object() = New Object(EnumLookup.GetInt(405188) - 1) {}
                    nodeArgs12(EnumLookup.GetInt(405192)) = EnumLookup.GetInt(405196)
                    If AppHelpers.StringComparer.CompareString(CType(LateIndexReader.InvokeGet(rowData12, nodeArgs12, Nothing), ElementNode).DisplayName, ManifestDataHolder.GetString2(491593), EnumLookup.GetInt(405200) <> 0) = 0 Then
                        Dim targetCells12 As List(Of Cell) = CType(CellCollector.GetCells(_selectedRange), IEnumerable(Of Cell)).Where(Function(c) scope.IsTargetCell12(c)).Select(Function(c) CellSelectorCache.Instance.PassThroughCell(c)).ToList()
                        For index12 As Integer = EnumLookup.GetInt(405208) To ListCounter3.Count(targetCells12) - EnumLookup.GetInt(405204) Step EnumLookup.GetInt(405220)
                            _isDirty = EnumLookup.GetInt(405212) <> 0
                            CellDataWriter.SetData(CellListReader.ItemAt(targetCells12, index12), ValueUnwrapper.GetObject(GridCellDataReader.GetValue(EventCellReader.GetCell(e))))
                            _isDirty = EnumLookup.GetInt(405216) <> 0
                        Next
                    End If
                End If
            End If

            Dim keyCompare As Integer = AppHelpers.StringComparer.CompareString(ItemKeyResolver.GetKey(EventCellReader.GetCell(e)), ManifestDataHolder.GetString2(491681), EnumLookup.GetInt(405224) <> 0)

            Try
                ' HasChanges is set only when both the sheet's name and its focused cell's value
                ' are non-empty after SessionState.Clean. An empty result from either leaves
                ' HasChanges as it was.
                If AppHelpers.StringComparer.CompareString(SessionState.Clean(SheetNameReader.GetText(CType(sender, Worksheet))), "", EnumLookup.GetInt(405228) <> 0) <> 0 Then
                    If AppHelpers.StringComparer.CompareString(SessionState.Clean(ValueUnwrapper.GetObject(GridCellDataReader.GetValue(FocusCellReader.GetCellData(CType(sender, Worksheet))))), "", EnumLookup.GetInt(405232) <> 0) <> 0 Then
                        HasChanges = EnumLookup.GetInt(405236) <> 0
                    End If
                End If
            Catch ex As Exception
                ' Exceptions in this check, including a sender that is not a Worksheet, are logged
                ' and handed to ErrorHandler.Recover. The method then continues with the totals
                ' step.
                ErrorLogger.LogException(ex)
                ErrorHandler.Recover()
            End Try

            ' One looked-up view mode resolves the node through ResolveElementNode and totals the
            ' row with a fixed second argument. Every other view mode reads the node through the
            ' cell's Data object instead.
            If _viewMode = EnumLookup.GetInt(405240) Then
                Dim node As ElementNode = ResolveElementNode(EventCellReader.GetCell(e))
                ' VB Or evaluates every operand, so all five DataType comparisons run even after a
                ' match. This code sits outside any Try, so if ResolveElementNode returns Nothing,
                ' reading node.DataType throws out of the handler.
                If AppHelpers.StringComparer.CompareString(node.DataType, ManifestDataHolder.GetString2(134871), EnumLookup.GetInt(405244) <> 0) = EnumLookup.GetInt(405248) Or AppHelpers.StringComparer.CompareString(node.DataType, ManifestDataHolder.GetString2(135410), EnumLookup.GetInt(405252) <> 0) = EnumLookup.GetInt(405256) Or AppHelpers.StringComparer.CompareString(node.DataType, ManifestDataHolder.GetString2(135176), EnumLookup.GetInt(405260) <> 0) = EnumLookup.GetInt(405264) Or AppHelpers.StringComparer.CompareString(node.DataType, ManifestDataHolder.GetString2(133761), EnumLookup.GetInt(405268) <> 0) = EnumLookup.GetInt(405272) Or AppHelpers.StringComparer.CompareString(node.DataType, ManifestDataHolder.GetString2(135336), EnumLookup.GetInt(405276) <> 0) = EnumLookup.GetInt(405280) Then
                    UpdateRowTotals(EventCellReader.GetCell(e), ManifestDataHolder.GetString2(12799))
                End If
            Else
                ' Five blocks each re-read the node from the cell's Data and fold one DataType
                ' comparison into a running Or. They test the same five type strings as the branch
                ' above, but through the late-bound path.
                Dim typeData1 As Object = CellDataAccessor.GetData(EventCellReader.GetCell(e))
                Dim typeLookupArgs1 As Object() = New Object(EnumLookup.GetInt(405284) - 1) {}
                typeLookupArgs1(EnumLookup.GetInt(405288)) = EnumLookup.GetInt(405292)
                Dim typeRow1 As Object = LateIndexReader.InvokeGet(typeData1, typeLookupArgs1, Nothing)
                Dim typeNodeArgs1 As Object() = New Object(EnumLookup.GetInt(405296) - 1) {}
                typeNodeArgs1(EnumLookup.GetInt(405300)) = EnumLookup.GetInt(405304)
                ' In these type checks the comparison result is tested against a looked-up value,
                ' not against the 0 used in the report-code tests.
                Dim isType1 As Boolean = AppHelpers.StringComparer.CompareString(CType(LateIndexReader.InvokeGet(typeRow1, typeNodeArgs1, Nothing), ElementNode).DataType, ManifestDataHolder.GetString2(134871), EnumLookup.GetInt(405308) <> 0) = EnumLookup.GetInt(405312)

                Dim typeData2 As Object = CellDataAccessor.GetData(EventCellReader.GetCell(e))
                Dim typeLookupArgs2 As Object() = New Object(EnumLookup.GetInt(405316) - 1) {}
                typeLookupArgs2(EnumLookup.GetInt(405320)) = EnumLookup.GetInt(405324)
                Dim typeRow2 As Object = LateIndexReader.InvokeGet(typeData2, typeLookupArgs2, Nothing)
                Dim typeNodeArgs2 As Object() = New Object(EnumLookup.GetInt(405328) - 1) {}
                typeNodeArgs2(EnumLookup.GetInt(405332)) = EnumLookup.GetInt(405336)
                ' Or does not short-circuit here either, so typeData2 and its node are read even
                ' when isType1 is already True. A failure in any of the five reads therefore stops
                ' the handler.
                Dim isType2 As Boolean = isType1 Or AppHelpers.StringComparer.CompareString(CType(LateIndexReader.InvokeGet(typeRow2, typeNodeArgs2, Nothing), ElementNode).DataType, ManifestDataHolder.GetString2(135410), EnumLookup.GetInt(405340) <> 0) = EnumLookup.GetInt(405344)

                Dim typeData3 As Object = CellDataAccessor.GetData(EventCellReader.GetCell(e))
                Dim typeLookupArgs3 As Object() = New Object(EnumLookup.GetInt(405348) - 1) {}
                typeLookupArgs3(EnumLookup.GetInt(405352)) = EnumLookup.GetInt(405356)
                Dim typeRow3 As Object = LateIndexReader.InvokeGet(typeData3, typeLookupArgs3, Nothing)
                Dim typeNodeArgs3 As Object() = New Object(EnumLookup.GetInt(405360) - 1) {}
                typeNodeArgs3(EnumLookup.GetInt(405364)) = EnumLookup.GetInt(405368)
                Dim isType3 As Boolean = isType2 Or AppHelpers.StringComparer.CompareString(CType(LateIndexReader.InvokeGet(typeRow3, typeNodeArgs3, Nothing), ElementNode).DataType, ManifestDataHolder.GetString2(135176), EnumLookup.GetInt(405372) <> 0) = EnumLookup.GetInt(405376)

                Dim typeData4 As Object = CellDataAccessor.GetData(EventCellReader.GetCell(e))
                Dim typeLookupArgs4 As Object() = New Object(EnumLookup.GetInt(405380) - 1) {}
                typeLookupArgs4(EnumLookup.GetInt(405384)) = EnumLookup.GetInt(405388)
                Dim typeRow4 As Object = LateIndexReader.InvokeGet(typeData4, typeLookupArgs4, Nothing)
                Dim typeNodeArgs4 As Object() = New Object(EnumLookup.GetInt(405392) - 1) {}
                typeNodeArgs4(EnumLookup.GetInt(405396)) = EnumLookup.GetInt(405400)
                Dim isType4 As Boolean = isType3 Or AppHelpers.StringComparer.CompareString(CType(LateIndexReader.InvokeGet(typeRow4, typeNodeArgs4, Nothing), ElementNode).DataType, ManifestDataHolder.GetString2(133761), EnumLookup.GetInt(405404) <> 0) = EnumLookup.GetInt(405408)

                Dim typeData5 As Object = CellDataAccessor.GetData(EventCellReader.GetCell(e))
                Dim typeLookupArgs5 As Object() = New Object(EnumLookup.GetInt(405412) - 1) {}
                typeLookupArgs5(EnumLookup.GetInt(405416)) = EnumLookup.GetInt(405420)
                Dim typeRow5 As Object = LateIndexReader.InvokeGet(typeData5, typeLookupArgs5, Nothing)
                Dim typeNodeArgs5 As Object() = New Object(EnumLookup.GetInt(405424) - 1) {}
                typeNodeArgs5(EnumLookup.GetInt(405428)) = EnumLookup.GetInt(405432)
                ' When none of the five types match, the cell goes to ProcessCell instead of the
                ' totals path.
                If isType4 Or AppHelpers.StringComparer.CompareString(CType(LateIndexReader.InvokeGet(typeRow5, typeNodeArgs5, Nothing), ElementNode).DataType, ManifestDataHolder.GetString2(135336), EnumLookup.GetInt(405436) <> 0) = EnumLookup.GetInt(405440) Then
                    Dim nameData As Object = CellDataAccessor.GetData(EventCellReader.GetCell(e))
                    Dim nameLookupArgs As Object() = New Object(EnumLookup.GetInt(405444) - 1) {}
                    nameLookupArgs(EnumLookup.GetInt(405448)) = EnumLookup.GetInt(405452)
                    Dim nameRow As Object = LateIndexReader.InvokeGet(nameData, nameLookupArgs, Nothing)
                    Dim nameNodeArgs As Object() = New Object(EnumLookup.GetInt(405456) - 1) {}
                    nameNodeArgs(EnumLookup.GetInt(405460)) = EnumLookup.GetInt(405464)
                    ' A node whose ElementName matches this fixed name ends the handler here. The
                    ' totals, highlighting, range fill and summary refresh that follow are all
                    ' skipped for it.
                    If AppHelpers.StringComparer.CompareString(CType(LateIndexReader.InvokeGet(nameRow, nameNodeArgs, Nothing), ElementNode).ElementName, ManifestDataHolder.GetString2(105699), EnumLookup.GetInt(405468) <> 0) = 0 Then
                        Exit Sub
                    End If
                    ' Here the row total receives the value ExtractCellValue reads from the edited
                    ' cell, whereas the other view mode passes a fixed string.
                    UpdateRowTotals(EventCellReader.GetCell(e), ExtractCellValue(EventCellReader.GetCell(e)))
                    If _autoHighlight Then
                        ' SumMatchingCells runs only when _autoHighlight is on, and only after the
                        ' row totals have been updated.
                        SumMatchingCells(EventCellReader.GetCell(e))
                    End If
                Else
                    ' Cells whose node type is none of the five handled types get neither row
                    ' totals nor highlighting.
                    ProcessCell(EventCellReader.GetCell(e))
                End If
            End If

            ' Fills a range starting at an offset from the edited cell, using the cell's value
            ' converted to text. A failure here is logged and recovered, so it does not leave the
            ' event handler.
            Try
                Dim clearRange As Boolean
                If _viewMode = EnumLookup.GetInt(405472) Then
                    ' In this view mode the start row is offset from the edited cell's row, but
                    ' the column comes from the end corner of _selectedRange. The fill position
                    ' therefore follows the selection, not the edited cell's own column.
                    Dim startRow As Integer = RowIndexer2.GetRow(EventCellReader.GetCell(e)) + EnumLookup.GetInt(405476)
                    Dim endPosition As CellPosition = RangeCornerReader.GetEndPosition(_selectedRange)
                    Dim endColumn As Integer = GridPositionReader.GetColumn(endPosition) + EnumLookup.GetInt(405480)
                    ' clearRange comes from a lookup and is passed straight to FillCellRange,
                    ' which decides what it does.
                    clearRange = EnumLookup.GetInt(405484) <> 0
                    FillCellRange(startRow, endColumn, clearRange, StringConverter.ToText(GridCellDataReader.GetValue(EventCellReader.GetCell(e))))
                Else
                    ' Other view modes take both row and column from the edited cell, each shifted
                    ' by its own looked-up offset.
                    Dim cellRow As Integer = RowIndexer2.GetRow(EventCellReader.GetCell(e)) + EnumLookup.GetInt(405488)
                    Dim cellColumn As Integer = CellColumnIndexReader.GetColumnIndex(EventCellReader.GetCell(e)) + EnumLookup.GetInt(405492)
                    clearRange = EnumLookup.GetInt(405496) <> 0
                    FillCellRange(cellRow, cellColumn, clearRange, StringConverter.ToText(GridCellDataReader.GetValue(EventCellReader.GetCell(e))))
                End If
                ' RefreshSummary is called only when AppSettings.EmptyText compares equal to the
                ' empty string. It also requires the fill to finish, since an exception from
                ' FillCellRange jumps straight to the Catch.
                If AppHelpers.StringComparer.CompareString(AppSettings.EmptyText, "", EnumLookup.GetInt(405500) <> 0) = 0 Then
                    RefreshSummary()
                End If
            Catch ex As Exception
                ' When the fill throws, the summary refresh is skipped. The exception is logged
                ' and Recover is called before the method returns.
                ErrorLogger.LogException(ex)
                ErrorHandler.Recover()
            End Try
        End If
    End Sub
End Class
