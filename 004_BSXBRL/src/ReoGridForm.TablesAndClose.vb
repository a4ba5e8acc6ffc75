' Sets up the form's three in-memory tables, handles closing with a save-or-discard prompt, counts
' nodes in an element tree and merges runs of selected cells on the current worksheet of
' ReoGridControl1. Column names and types, dialog texts and all numeric settings come from lookups
' on App.ManifestDataHolder and App.ManifestKeyHolder, so the behaviour follows those stored
' values. FillCellRange reads the form fields _reportCode, _viewMode and _selectedRange, and
' reports back through its ByRef div flag. btn_Close_Click leans on btn_Save_Click: after a save
' it closes only if HasChanges has been cleared.
Imports System.Reflection
Imports WebControl.ElementNode
Imports unvell.ReoGrid
Imports WebControl
Imports WebControl.WebTemplateNode
Partial Public Class ReoGridForm
    Inherits WeifenLuo.WinFormsUI.Docking.DockContent

    ''' <summary>
    ''' Builds three empty working tables and hands each to AcceptChanges only after all its columns are
    ''' added, so each table is registered with its full column set.
    ''' </summary>
    Private Sub LoadTables()


        ' ResultTable gets nine columns. The name of each comes from its own string key, and its
        ' type comes from one of two shared type keys (12530 or 76066), resolved through
        ' TypeResolver2.
        ResultTable = App.DataTableFactory.CreateTable()

        ' Each AddColumn call fetches the column collection of ResultTable again through
        ' SchemaReader. Because of this, the column order in the table is the order of these
        ' lines.
        Dim dcAcId As DataColumn = App.ColumnFactory.AddColumn(App.SchemaReader.GetColumns(ResultTable), App.ManifestDataHolder.GetString2(362122), App.TypeResolver2.ResolveType(App.ManifestDataHolder.GetString2(12530)))
        Dim dcAdsh As DataColumn = App.ColumnFactory.AddColumn(App.SchemaReader.GetColumns(ResultTable), App.ManifestDataHolder.GetString2(218258), App.TypeResolver2.ResolveType(App.ManifestDataHolder.GetString2(12530)))
        Dim dcCiknum As DataColumn = App.ColumnFactory.AddColumn(App.SchemaReader.GetColumns(ResultTable), App.ManifestDataHolder.GetString2(135666), App.TypeResolver2.ResolveType(App.ManifestDataHolder.GetString2(12530)))
        Dim dcDimHash As DataColumn = App.ColumnFactory.AddColumn(App.SchemaReader.GetColumns(ResultTable), App.ManifestDataHolder.GetString2(219197), App.TypeResolver2.ResolveType(App.ManifestDataHolder.GetString2(12530)))
        Dim dcHashId As DataColumn = App.ColumnFactory.AddColumn(App.SchemaReader.GetColumns(ResultTable), App.ManifestDataHolder.GetString2(351251), App.TypeResolver2.ResolveType(App.ManifestDataHolder.GetString2(12530)))
        Dim dcRpName As DataColumn = App.ColumnFactory.AddColumn(App.SchemaReader.GetColumns(ResultTable), App.ManifestDataHolder.GetString2(28060), App.TypeResolver2.ResolveType(App.ManifestDataHolder.GetString2(12530)))
        Dim dcAddress As DataColumn = App.ColumnFactory.AddColumn(App.SchemaReader.GetColumns(ResultTable), App.ManifestDataHolder.GetString2(21383), App.TypeResolver2.ResolveType(App.ManifestDataHolder.GetString2(12530)))
        Dim dcColor As DataColumn = App.ColumnFactory.AddColumn(App.SchemaReader.GetColumns(ResultTable), App.ManifestDataHolder.GetString2(45848), App.TypeResolver2.ResolveType(App.ManifestDataHolder.GetString2(76066)))
        Dim dcDetail As DataColumn = App.ColumnFactory.AddColumn(App.SchemaReader.GetColumns(ResultTable), App.ManifestDataHolder.GetString2(362086), App.TypeResolver2.ResolveType(App.ManifestDataHolder.GetString2(76066)))



        ' By this point all nine columns are in place, so the accepted state holds the full
        ' ResultTable schema.
        App.TableChangesAccepter.AcceptChanges(ResultTable)

        ' SourceTable reuses ResultTable's name and type keys in the same order. It leaves out the
        ' keys 351251 and 362086, which gives seven columns.
        SourceTable = App.DataTableFactory.CreateTable()

        Dim dcIdDetail As DataColumn = App.ColumnFactory.AddColumn(App.SchemaReader.GetColumns(SourceTable), App.ManifestDataHolder.GetString2(362122), App.TypeResolver2.ResolveType(App.ManifestDataHolder.GetString2(12530)))
        Dim dcAdsDetail As DataColumn = App.ColumnFactory.AddColumn(App.SchemaReader.GetColumns(SourceTable), App.ManifestDataHolder.GetString2(218258), App.TypeResolver2.ResolveType(App.ManifestDataHolder.GetString2(12530)))
        Dim dcCikDetail As DataColumn = App.ColumnFactory.AddColumn(App.SchemaReader.GetColumns(SourceTable), App.ManifestDataHolder.GetString2(135666), App.TypeResolver2.ResolveType(App.ManifestDataHolder.GetString2(12530)))
        Dim dcCSDetail As DataColumn = App.ColumnFactory.AddColumn(App.SchemaReader.GetColumns(SourceTable), App.ManifestDataHolder.GetString2(219197), App.TypeResolver2.ResolveType(App.ManifestDataHolder.GetString2(12530)))
        Dim dcRoleDetail As DataColumn = App.ColumnFactory.AddColumn(App.SchemaReader.GetColumns(SourceTable), App.ManifestDataHolder.GetString2(28060), App.TypeResolver2.ResolveType(App.ManifestDataHolder.GetString2(12530)))
        Dim dcSCDetail As DataColumn = App.ColumnFactory.AddColumn(App.SchemaReader.GetColumns(SourceTable), App.ManifestDataHolder.GetString2(21383), App.TypeResolver2.ResolveType(App.ManifestDataHolder.GetString2(12530)))
        Dim dcaddDetail As DataColumn = App.ColumnFactory.AddColumn(App.SchemaReader.GetColumns(SourceTable), App.ManifestDataHolder.GetString2(45848), App.TypeResolver2.ResolveType(App.ManifestDataHolder.GetString2(76066)))
        App.TableChangesAccepter.AcceptChanges(SourceTable)


        ' DetailTable shares only the 135666 name key with the other two tables. Its other six
        ' columns use keys found nowhere else here.
        DetailTable = App.DataTableFactory.CreateTable()
        Dim dcDetCik As DataColumn = App.ColumnFactory.AddColumn(App.SchemaReader.GetColumns(DetailTable), App.ManifestDataHolder.GetString2(135666), App.TypeResolver2.ResolveType(App.ManifestDataHolder.GetString2(12530)))
        Dim dcDetA As DataColumn = App.ColumnFactory.AddColumn(App.SchemaReader.GetColumns(DetailTable), App.ManifestDataHolder.GetString2(42269), App.TypeResolver2.ResolveType(App.ManifestDataHolder.GetString2(12530)))
        Dim dcDetB As DataColumn = App.ColumnFactory.AddColumn(App.SchemaReader.GetColumns(DetailTable), App.ManifestDataHolder.GetString2(53881), App.TypeResolver2.ResolveType(App.ManifestDataHolder.GetString2(76066)))
        Dim dcDetC As DataColumn = App.ColumnFactory.AddColumn(App.SchemaReader.GetColumns(DetailTable), App.ManifestDataHolder.GetString2(498997), App.TypeResolver2.ResolveType(App.ManifestDataHolder.GetString2(76066)))
        Dim dcDetD As DataColumn = App.ColumnFactory.AddColumn(App.SchemaReader.GetColumns(DetailTable), App.ManifestDataHolder.GetString2(140600), App.TypeResolver2.ResolveType(App.ManifestDataHolder.GetString2(76066)))
        Dim dcDetE As DataColumn = App.ColumnFactory.AddColumn(App.SchemaReader.GetColumns(DetailTable), App.ManifestDataHolder.GetString2(140650), App.TypeResolver2.ResolveType(App.ManifestDataHolder.GetString2(76066)))
        Dim dcDetF As DataColumn = App.ColumnFactory.AddColumn(App.SchemaReader.GetColumns(DetailTable), App.ManifestDataHolder.GetString2(42294), App.TypeResolver2.ResolveType(App.ManifestDataHolder.GetString2(12530)))
        App.TableChangesAccepter.AcceptChanges(DetailTable)
    End Sub
    ''' <summary>
    ''' The prompt appears only while HasChanges is set. Otherwise the form closes at once.
    ''' </summary>
    Public Sub btn_Close_Click(sender As Object, e As EventArgs) Handles btn_Close.Click
        If HasChanges Then
            ' Both the button set (cast to MessageBoxButtons) and the texts come from lookups. The
            ' value of d picks one of the two cases below.
            Dim d As DialogResult = App.ConfirmDialogShower.ShowMessage(App.ManifestDataHolder.GetString2(508578), App.ManifestDataHolder.GetString2(499049), CType(App.ManifestKeyHolder.GetInt(413936), System.Windows.Forms.MessageBoxButtons))

            ' If d matches neither key value, nothing in the Select runs, so the form stays open
            ' and acts as a cancel.
            Select Case d
                Case App.ManifestKeyHolder.GetInt(413940)
                    ' The save handler is called directly, with Nothing for both sender and event
                    ' args.
                    btn_Save_Click(Nothing, Nothing)
                    ' If HasChanges is still true after the save attempt, the form stays open, so
                    ' unsaved edits are not lost by closing.
                    If HasChanges Then
                        Exit Sub
                    End If
                    App.FormCloser.CloseForm(Me)

                ' This is the discard path: the form closes without saving, even though HasChanges
                ' is true.
                Case App.ManifestKeyHolder.GetInt(413944)
                    App.FormCloser.CloseForm(Me)

            End Select
        Else
            App.FormCloser.CloseForm(Me)
        End If
    End Sub

    ''' <summary>
    ''' Counts every node below e, but not e itself. It adds the number of direct children, then
    ''' recurses into each child. For example, e with two children, one of which has three leaf
    ''' children, gives 2 + (3 + 0 + 0 + 0) + 0 = 5.
    ''' </summary>
    Private Function CountDescendants(e As ElementNode) As Integer

        Dim iChild As Integer = App.NodeCollectionCounter.GetCount(e.ChildNodes)

        For Each c As ElementNode In e.ChildNodes
            iChild += CountDescendants(c)
        Next
        Return iChild
    End Function
    ''' <summary>
    ''' Merges the selected cells between two computed addresses. If a merge pass ran and strscope
    ''' is empty, it names the element held in the first selected cell. div is ByRef, so a caller
    ''' that passes a variable sees what the merge loops or the Catch set. A caller that omits div
    ''' never sees it.
    ''' </summary>
    Private Sub FillCellRange(irow As Integer, co As Integer, Optional ByRef div As Boolean = False, Optional ByVal strscope As String = "")
        Try
            ' This comparison leaves early for any report code other than the looked-up one. In
            ' that case the sheet is untouched and div keeps whatever the caller passed in.
            If App.StringComparer.CompareString(App.TextNormalizer.Normalize(_reportCode), App.TextNormalizer.NormalizeKey(App.ManifestDataHolder.GetString2(329645)), App.ManifestKeyHolder.GetInt(413948) <> 0) <> 0 Then Return

            Dim intNumberColumn As Integer

            ' There are two paths. In this view mode the row comes from irow; otherwise it comes
            ' from _selectedRange further down. This path ends with Exit Sub, so only one path
            ' runs per call.
            If _viewMode = App.ManifestKeyHolder.GetInt(413952) Then


                ' The column span is co minus a stored constant, made whole by IntegerConverter.
                ' For example, a co of 5 and a constant c give 5 − c after rounding.
                intNumberColumn = CInt(App.IntegerConverter.ToWhole(App.DoubleConverter.ToDouble(co) - App.ManifestKeyHolder.GetConstant(413956)))


                ' An address here is one character followed by row text. The end column is found
                ' by adding intNumberColumn to a base character code, so the span must fit within
                ' single-character columns.
                Dim aCcol As Char = App.CharConverter.ToChar(App.ManifestKeyHolder.GetInt(413964))

                ' BuildFilter joins the character and the row text. The result is passed as an
                ' address to GetCell below.
                Dim sRowBegin As String = App.FilterBuilder.BuildFilter(App.CharToString.FromChar(aCcol), App.IndexFormatter.ToText(irow))

                aCcol = App.CharConverter.ToChar(App.ManifestKeyHolder.GetInt(413968) + intNumberColumn)

                Dim sRowEnd As String = App.FilterBuilder.BuildFilter(App.CharToString.FromChar(aCcol), App.IndexFormatter.ToText(irow))


                Dim cBegin As Cell = App.AddressedCellReader.GetCell(App.SheetAccessor2.GetCells(App.GridAccessor.CurrentWorksheet(ReoGridControl1)), sRowBegin)
                Dim cEnd As Cell = App.AddressedCellReader.GetCell(App.SheetAccessor2.GetCells(App.GridAccessor.CurrentWorksheet(ReoGridControl1)), sRowEnd)
                ' The range between the positions of the begin and end cells is expanded into
                ' cells, and only those whose Selected is true are kept.
                Dim dvCell = App.CellCollector.ToCells(App.SpanRangeResolver.GetRange(App.SheetRangesReader.GetRanges(App.GridAccessor.CurrentWorksheet(ReoGridControl1)), App.CellAddressor.GetPosition(cBegin), App.CellAddressor.GetPosition(cEnd))).Where(Function(rp) rp.Selected).Select(Function(rn) rn).ToList()

                ' A merge runs only when the selected count is below or equal to intNumberColumn.
                ' When more cells are selected, neither loop runs and div keeps its incoming
                ' value.
                If App.ListCounter3.Count(dvCell) < intNumberColumn Then
                    For iChild As Integer = App.ManifestKeyHolder.GetInt(413976) To App.ListCounter3.Count(dvCell) - App.ManifestKeyHolder.GetInt(413972) Step App.ManifestKeyHolder.GetInt(413988)
                        ' For each selected cell at the stepped index, the range at its address
                        ' has merge set to the looked-up flag.
                        App.RangeMergeSetter.SetMerge(App.PositionRangeResolver.GetRangeAt(App.SheetRangesReader.GetRanges(App.GridAccessor.CurrentWorksheet(ReoGridControl1)), App.CellLocationReader.GetAddress(App.CellListReader.ItemAt(dvCell, iChild))), App.ManifestKeyHolder.GetInt(413980) <> 0)
                        ' div is set inside the loop. If the loop bounds yield no iteration, for
                        ' example with an empty selection, div is left as it was.
                        div = App.ManifestKeyHolder.GetInt(413984) <> 0
                    Next
                ElseIf App.ListCounter3.Count(dvCell) = intNumberColumn Then
                    For iChild As Integer = App.ManifestKeyHolder.GetInt(413996) To App.ListCounter3.Count(dvCell) - App.ManifestKeyHolder.GetInt(413992) Step App.ManifestKeyHolder.GetInt(414008)
                        App.RangeMergeSetter.SetMerge(App.PositionRangeResolver.GetRangeAt(App.SheetRangesReader.GetRanges(App.GridAccessor.CurrentWorksheet(ReoGridControl1)), App.CellLocationReader.GetAddress(App.CellListReader.ItemAt(dvCell, iChild))), App.ManifestKeyHolder.GetInt(414000) <> 0)
                        div = App.ManifestKeyHolder.GetInt(414004) <> 0
                    Next
                End If
                ' The same span is re-read here to get the selected cells. The one at a stored
                ' index then supplies the element for the message.
                If div Then

                    Dim rgeRow = App.CellCollector.ToCells(App.SpanRangeResolver.GetRange(App.SheetRangesReader.GetRanges(App.GridAccessor.CurrentWorksheet(ReoGridControl1)), App.CellAddressor.GetPosition(cBegin), App.CellAddressor.GetPosition(cEnd)))

                    Dim spCellRow = rgeRow.Where(Function(rp) rp.Selected).Select(Function(rn) rn).ToList()

                    ' The message is shown only when strscope equals "". Callers that omit
                    ' strscope get it, because the default is "".
                    If App.StringComparer.CompareString(strscope, "", App.ManifestKeyHolder.GetInt(414012) <> 0) = 0 Then
                        Dim msgEx As String = App.ManifestDataHolder.GetString2(386817)
                        Dim cellData As Object = App.CellDataAccessor.GetData(App.CellListReader.ItemAt(spCellRow, App.ManifestKeyHolder.GetInt(414016)))
                        ' New Object(n - 1) {} makes an array of n elements, because VB array
                        ' bounds are upper indices. Each slot is filled with a stored key value
                        ' and used as the index argument for the late-bound get.
                        Dim args1 As Object() = New Object(App.ManifestKeyHolder.GetInt(414020) - 1) {}
                        args1(App.ManifestKeyHolder.GetInt(414024)) = App.ManifestKeyHolder.GetInt(414028)
                        Dim nodeData As Object = App.LateIndexReader.InvokeGet(cellData, args1, Nothing)
                        Dim args2 As Object() = New Object(App.ManifestKeyHolder.GetInt(414032) - 1) {}
                        args2(App.ManifestKeyHolder.GetInt(414036)) = App.ManifestKeyHolder.GetInt(414040)

                        ' The cell data is indexed twice through late binding. The second result
                        ' is cast to ElementNode. If it is something else, the cast throws, and
                        ' the Catch below handles it.
                        Dim el As ElementNode = CType(App.LateIndexReader.InvokeGet(nodeData, args2, Nothing), ElementNode)
                        ' The message text is built from a stored template, the element's name and
                        ' another stored string.
                        Dim msg As String = App.FilterBuilder3.BuildFilter(msgEx, el.ElementName, App.ManifestDataHolder.GetString2(3022))

                        Dim ms As DialogResult = App.MessageService.ShowMessage(msg, App.ManifestDataHolder.GetString2(99458))
                    End If
                End If
                ' Leaving here stops the _selectedRange path from also running in this view mode.
                Exit Sub
            End If
            ' In this mode the span is derived the same way, but from a different stored constant
            ' than in the first path.
            intNumberColumn = CInt(App.IntegerConverter.ToWhole(App.DoubleConverter.ToDouble(co) - App.ManifestKeyHolder.GetConstant(414044)))

            Dim sRow As Char = App.CharConverter.ToChar(App.ManifestKeyHolder.GetInt(414052) + intNumberColumn)
            Dim sRowText As String = App.CharToString.FromChar(sRow)
            ' _selectedRange must already be set: its start row, plus a stored offset, gives the
            ' begin row, and its end row gives the end row.
            Dim startPos As CellPosition = App.RangeStartPositionReader.GetStartPosition(_selectedRange)

            Dim sBegin As String = App.FilterBuilder.BuildFilter(sRowText, App.IndexFormatter.ToText(App.PositionRowReader.GetRow(startPos) + App.ManifestKeyHolder.GetInt(414056)))

            sRow = App.CharConverter.ToChar(App.ManifestKeyHolder.GetInt(414060) + intNumberColumn)

            Dim sEnd As String = App.FilterBuilder.BuildFilter(App.CharToString.FromChar(sRow), App.IndexFormatter.ToText(App.EndRowReader.GetEndRow(_selectedRange)))


            Dim _begin As Cell = App.AddressedCellReader.GetCell(App.SheetAccessor2.GetCells(App.GridAccessor.CurrentWorksheet(ReoGridControl1)), sBegin)
            Dim _end As Cell = App.AddressedCellReader.GetCell(App.SheetAccessor2.GetCells(App.GridAccessor.CurrentWorksheet(ReoGridControl1)), sEnd)

            Dim listCell = App.CellCollector.ToCells(App.SpanRangeResolver.GetRange(App.SheetRangesReader.GetRanges(App.GridAccessor.CurrentWorksheet(ReoGridControl1)), App.CellAddressor.GetPosition(_begin), App.CellAddressor.GetPosition(_end)))

            ' As in the first path, only Selected cells between _begin and _end count toward the
            ' merge.
            Dim rngRow = listCell.Where(Function(rp) rp.Selected).Select(Function(rn) rn).ToList()

            ' The rule is the same as in the first path: merge when at most intNumberColumn cells
            ' are selected, and otherwise leave div alone.
            If App.ListCounter3.Count(rngRow) < intNumberColumn Then
                For iChild As Integer = App.ManifestKeyHolder.GetInt(414068) To App.ListCounter3.Count(rngRow) - App.ManifestKeyHolder.GetInt(414064) Step App.ManifestKeyHolder.GetInt(414080)
                    App.RangeMergeSetter.SetMerge(App.PositionRangeResolver.GetRangeAt(App.SheetRangesReader.GetRanges(App.GridAccessor.CurrentWorksheet(ReoGridControl1)), App.CellLocationReader.GetAddress(App.CellListReader.ItemAt(rngRow, iChild))), App.ManifestKeyHolder.GetInt(414072) <> 0)
                    div = App.ManifestKeyHolder.GetInt(414076) <> 0
                Next
            ElseIf App.ListCounter3.Count(rngRow) = intNumberColumn Then
                For iChild As Integer = App.ManifestKeyHolder.GetInt(414088) To App.ListCounter3.Count(rngRow) - App.ManifestKeyHolder.GetInt(414084) Step App.ManifestKeyHolder.GetInt(414100)
                    App.RangeMergeSetter.SetMerge(App.PositionRangeResolver.GetRangeAt(App.SheetRangesReader.GetRanges(App.GridAccessor.CurrentWorksheet(ReoGridControl1)), App.CellLocationReader.GetAddress(App.CellListReader.ItemAt(rngRow, iChild))), App.ManifestKeyHolder.GetInt(414092) <> 0)
                    div = App.ManifestKeyHolder.GetInt(414096) <> 0
                Next
            End If
            If div Then

                Dim rgeRow = App.CellCollector.ToCells(App.SpanRangeResolver.GetRange(App.SheetRangesReader.GetRanges(App.GridAccessor.CurrentWorksheet(ReoGridControl1)), App.CellAddressor.GetPosition(_begin), App.CellAddressor.GetPosition(_end)))
                Dim spCellRow = rgeRow.Where(Function(rp) rp.Selected).Select(Function(rn) rn).ToList()

                ' The first selected cell's data is read through the same two-step late-bound
                ' lookup as in the first path, and the message is again shown only when strscope
                ' is empty.
                If App.StringComparer.CompareString(strscope, "", App.ManifestKeyHolder.GetInt(414104) <> 0) = 0 Then
                    Dim s As String = App.ManifestDataHolder.GetString2(386817)
                    Dim cellData As Object = App.CellDataAccessor.GetData(App.CellListReader.ItemAt(spCellRow, App.ManifestKeyHolder.GetInt(414108)))
                    Dim args1 As Object() = New Object(App.ManifestKeyHolder.GetInt(414112) - 1) {}
                    args1(App.ManifestKeyHolder.GetInt(414116)) = App.ManifestKeyHolder.GetInt(414120)
                    Dim nodeData As Object = App.LateIndexReader.InvokeGet(cellData, args1, Nothing)
                    Dim args2 As Object() = New Object(App.ManifestKeyHolder.GetInt(414124) - 1) {}
                    args2(App.ManifestKeyHolder.GetInt(414128)) = App.ManifestKeyHolder.GetInt(414132)

                    Dim el As ElementNode = CType(App.LateIndexReader.InvokeGet(nodeData, args2, Nothing), ElementNode)
                    Dim msg As String = App.FilterBuilder3.BuildFilter(s, el.ElementName, App.ManifestDataHolder.GetString2(3022))

                    Dim ms As DialogResult = App.MessageService.ShowMessage(msg, App.ManifestDataHolder.GetString2(99458))

                End If

            End If
        Catch ex As Exception
            ' Any exception in either path is shown through SessionState.ShowError. The text is a
            ' stored prefix joined with the formatted exception message, so the method never
            ' throws to its caller.
            App.SessionState.ShowError(App.FilterBuilder.BuildFilter(App.ManifestDataHolder.GetString2(508730), App.ExceptionFormatter.FormatMessage(ex)))
            ' After a failure, div is forced to a stored flag value, so the caller gets a known
            ' state even if a merge loop was cut short.
            div = App.ManifestKeyHolder.GetInt(414136) <> 0
        End Try


    End Sub
End Class
