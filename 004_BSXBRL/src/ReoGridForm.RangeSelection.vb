' Handles report loading and range-selection events for ReoGridForm, a docking panel.
' LoadReportData fetches a data set from _remoteServer, but only when _reportCode matches one of
' five fixed codes. HandleRangeSelected works only while _isDirty is set. It flags HasChanges and
' refreshes the rows of every cell in the affected range. Then, depending on _viewMode, it either
' recolours and retotals numeric cells, or walks the selected cells under a status session and
' routes each one by its element's data type. ToColumnName builds a string from an integer by
' repeated remainder and division.
Imports WeifenLuo.WinFormsUI.Docking
Imports System.IO
Imports System.Text
Imports Ionic.Zip
Imports System.Data.OleDb
Imports System.DirectoryServices
Imports System.Web.Services
Imports unvell.ReoGrid
Imports System.Net.Mail
Imports unvell.ReoGrid.Events
Imports System.ComponentModel
Partial Public Class ReoGridForm
    Inherits DockContent

    Private Sub LoadReportData(sender As Object, e As EventArgs) Handles btn_Load.Click
        ' Or is not short-circuiting, so all five comparisons run on every click. The first three
        ' literals pass through ConvertText and the fourth is used as read. The fifth compares
        ' normalized forms of both sides: Normalize for the code and NormalizeKey for the literal.
        If App.StringComparer.CompareString(_reportCode, App.StringConverter2.ConvertText(App.ManifestDataHolder.GetString2(126669)), App.ManifestKeyHolder.GetInt(407228) <> 0) = App.ManifestKeyHolder.GetInt(407232) Or _
           App.StringComparer.CompareString(_reportCode, App.StringConverter2.ConvertText(App.ManifestDataHolder.GetString2(126768)), App.ManifestKeyHolder.GetInt(407236) <> 0) = App.ManifestKeyHolder.GetInt(407240) Or _
           App.StringComparer.CompareString(_reportCode, App.StringConverter2.ConvertText(App.ManifestDataHolder.GetString2(126869)), App.ManifestKeyHolder.GetInt(407244) <> 0) = App.ManifestKeyHolder.GetInt(407248) Or _
           App.StringComparer.CompareString(_reportCode, App.ManifestDataHolder.GetString2(127061), App.ManifestKeyHolder.GetInt(407252) <> 0) = App.ManifestKeyHolder.GetInt(407256) Or _
           App.StringComparer.CompareString(App.TextNormalizer.Normalize(_reportCode), App.TextNormalizer.NormalizeKey(App.ManifestDataHolder.GetString2(127305)), App.ManifestKeyHolder.GetInt(407260) <> 0) = App.ManifestKeyHolder.GetInt(407264) Then
            ' A failure in either server call ends the handler silently, unlike
            ' HandleRangeSelected, which reports through ShowError.
            Try
                Dim data As DataSet = App.DataSetFactory.Create()
                Dim query As String = App.ManifestDataHolder.GetString2(137574)
                ' The connection must be initialised before GetDataSet runs. It is keyed by
                ' ReportSubtitle, which the next call reuses, and its second argument joins
                ' ReportFileName and UserName through BuildFilter.
                _remoteServer.InitialiseConn(App.AppSettings.ReportSubtitle, App.FilterBuilder3.BuildFilter(App.AppSettings.ReportFileName, App.AppSettings.UserName, App.ManifestDataHolder.GetString2(45517)), App.AppPaths2.GetPath(), App.ManifestKeyHolder.GetInt(407268))
                ' Runs the query read above against the same ReportSubtitle connection, passing
                ' LastMessage and filling the local data set.
                _remoteServer.GetDataSet(App.AppSettings.ReportSubtitle, query, App.AppSettings.LastMessage, data, App.ManifestDataHolder.GetString2(123979))
            Catch ex As Exception
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Refreshes and recalculates the cells in a selected or edited range. Any exception ends the
    ''' handler and is reported through ShowError.
    ''' </summary>
    Private Sub HandleRangeSelected(sender As Object, e As RangeEventArgs)
        Try
            ' Selections made before any edit return here without touching a cell.
            If _isDirty = False Then
                Exit Sub
            End If
            ' HasChanges takes a manifest flag (non-zero is True) before any cell work, so it
            ' stays set even if a later step throws.
            HasChanges = App.ManifestKeyHolder.GetInt(407324) <> 0
            ' The event's range is resolved against the ranges of the worksheet that
            ' ReoGridControl1 currently shows.
            Dim range As ReferenceRange = App.PositionRangeResolver.Resolve(App.SheetRangesReader.Create(App.GridAccessor.GetWorksheet(ReoGridControl1)), App.RangeArgsReader.GetRange(e))
            ' Rows are refreshed with two empty strings before either branch runs, so both
            ' branches see refreshed rows.
            For Each cell As Cell In App.CellCollector.GetCells(range)
                RefreshCellRow(cell, "", "")
            Next
            If _viewMode = App.ManifestKeyHolder.GetInt(407328) Then
                ' The range is enumerated again and kept only where IsNumericType accepts the
                ' cell.
                Dim numericCells As List(Of unvell.ReoGrid.Cell) = App.CellCollector.GetCells(range).Where(AddressOf IsNumericType).Select(Function(arg) arg).ToList()
                For Each cell As unvell.ReoGrid.Cell In numericCells
                    ' Both And and Or evaluate every operand. A cell is recoloured to
                    ' _highlightColor only when ExportFormat matches and _parentKey equals either
                    ' of the two literals.
                    If App.AppSettings.ExportFormat = App.ManifestKeyHolder.GetInt(407332) And (App.StringComparer.CompareString(_parentKey, App.ManifestDataHolder.GetString2(493595), App.ManifestKeyHolder.GetInt(407336) <> 0) = App.ManifestKeyHolder.GetInt(407340) Or App.StringComparer.CompareString(_parentKey, App.ManifestDataHolder.GetString2(493670), App.ManifestKeyHolder.GetInt(407344) <> 0) = App.ManifestKeyHolder.GetInt(407348)) Then
                        App.StyleBackColorSetter.SetBackColor(App.CellStyleReader.GetStyle(cell), _highlightColor)
                    End If
                    ' Every numeric cell gets its row totals updated with the same fixed string,
                    ' whether or not it was recoloured.
                    UpdateRowTotals(cell, App.ManifestDataHolder.GetString2(12799))
                Next
            Else
                ' This branch keeps only the cells accepted by CellSelectorCache's GetCellIndexAlt
                ' predicate.
                Dim selectedCells As List(Of unvell.ReoGrid.Cell) = App.CellCollector.GetCells(range).Where(AddressOf CellSelectorCache.Instance.GetCellIndexAlt).Select(Function(arg) arg).ToList()
                ' The status session is sized to the filtered count and is paired with EndStatus
                ' in the Finally below.
                App.SessionState.BeginStatus(App.ManifestKeyHolder.GetInt(407352), App.ListCounter3.GetCount(selectedCells))
                Try
                    For Each cell As unvell.ReoGrid.Cell In selectedCells
                        Dim statusPrefix As String = App.ManifestDataHolder.GetString2(343146)
                        Dim nameData As Object = App.CellDataAccessor.GetData(cell)
                        ' VB array bounds are upper bounds, so New Object(n - 1) holds n slots.
                        ' One slot receives the index value for the late-bound read.
                        Dim nameArgs1 As Object() = New Object(App.ManifestKeyHolder.GetInt(407356) - 1) {}
                        nameArgs1(App.ManifestKeyHolder.GetInt(407360)) = App.ManifestKeyHolder.GetInt(407364)
                        ' Two late-bound indexed reads go into the cell's data. The second read's
                        ' result is cast to ElementNode. If the cell holds anything else, the cast
                        ' throws, Finally ends the status, and the outer Catch reports the error.
                        Dim nameItem As Object = App.LateIndexReader.InvokeGet(nameData, nameArgs1, Nothing)
                        Dim nameArgs2 As Object() = New Object(App.ManifestKeyHolder.GetInt(407368) - 1) {}
                        nameArgs2(App.ManifestKeyHolder.GetInt(407372)) = App.ManifestKeyHolder.GetInt(407376)
                        ' The status line is the prefix, the element's name and a suffix joined
                        ' through BuildFilter.
                        App.SessionState.ToStr(App.FilterBuilder3.BuildFilter(statusPrefix, CType(App.LateIndexReader.InvokeGet(nameItem, nameArgs2, Nothing), ElementNode).ElementName, App.ManifestDataHolder.GetString2(26516)), App.ManifestKeyHolder.GetInt(407380), App.ManifestKeyHolder.GetInt(407384))

                        ' Each of the five type checks re-reads the cell data, repeats the same
                        ' two-level lookup and ORs its DataType comparison into the running flag.
                        ' isType1 to isType4 carry the result forward.
                        Dim typeData1 As Object = App.CellDataAccessor.GetData(cell)
                        Dim typeArgs1 As Object() = New Object(App.ManifestKeyHolder.GetInt(407388) - 1) {}
                        typeArgs1(App.ManifestKeyHolder.GetInt(407392)) = App.ManifestKeyHolder.GetInt(407396)
                        Dim typeItem1 As Object = App.LateIndexReader.InvokeGet(typeData1, typeArgs1, Nothing)
                        Dim typeArgs1b As Object() = New Object(App.ManifestKeyHolder.GetInt(407400) - 1) {}
                        typeArgs1b(App.ManifestKeyHolder.GetInt(407404)) = App.ManifestKeyHolder.GetInt(407408)
                        Dim isType1 As Boolean = App.StringComparer.CompareString(CType(App.LateIndexReader.InvokeGet(typeItem1, typeArgs1b, Nothing), ElementNode).DataType, App.ManifestDataHolder.GetString2(134871), App.ManifestKeyHolder.GetInt(407412) <> 0) = App.ManifestKeyHolder.GetInt(407416)

                        Dim typeData2 As Object = App.CellDataAccessor.GetData(cell)
                        Dim typeArgs2 As Object() = New Object(App.ManifestKeyHolder.GetInt(407420) - 1) {}
                        typeArgs2(App.ManifestKeyHolder.GetInt(407424)) = App.ManifestKeyHolder.GetInt(407428)
                        Dim typeItem2 As Object = App.LateIndexReader.InvokeGet(typeData2, typeArgs2, Nothing)
                        Dim typeArgs2b As Object() = New Object(App.ManifestKeyHolder.GetInt(407432) - 1) {}
                        typeArgs2b(App.ManifestKeyHolder.GetInt(407436)) = App.ManifestKeyHolder.GetInt(407440)
                        ' Because Or does not short-circuit, all five lookups and casts run even
                        ' after an earlier check has matched.
                        Dim isType2 As Boolean = isType1 Or App.StringComparer.CompareString(CType(App.LateIndexReader.InvokeGet(typeItem2, typeArgs2b, Nothing), ElementNode).DataType, App.ManifestDataHolder.GetString2(133761), App.ManifestKeyHolder.GetInt(407444) <> 0) = App.ManifestKeyHolder.GetInt(407448)

                        Dim typeData3 As Object = App.CellDataAccessor.GetData(cell)
                        Dim typeArgs3 As Object() = New Object(App.ManifestKeyHolder.GetInt(407452) - 1) {}
                        typeArgs3(App.ManifestKeyHolder.GetInt(407456)) = App.ManifestKeyHolder.GetInt(407460)
                        Dim typeItem3 As Object = App.LateIndexReader.InvokeGet(typeData3, typeArgs3, Nothing)
                        Dim typeArgs3b As Object() = New Object(App.ManifestKeyHolder.GetInt(407464) - 1) {}
                        typeArgs3b(App.ManifestKeyHolder.GetInt(407468)) = App.ManifestKeyHolder.GetInt(407472)
                        Dim isType3 As Boolean = isType2 Or App.StringComparer.CompareString(CType(App.LateIndexReader.InvokeGet(typeItem3, typeArgs3b, Nothing), ElementNode).DataType, App.ManifestDataHolder.GetString2(135410), App.ManifestKeyHolder.GetInt(407476) <> 0) = App.ManifestKeyHolder.GetInt(407480)

                        Dim typeData4 As Object = App.CellDataAccessor.GetData(cell)
                        Dim typeArgs4 As Object() = New Object(App.ManifestKeyHolder.GetInt(407484) - 1) {}
                        typeArgs4(App.ManifestKeyHolder.GetInt(407488)) = App.ManifestKeyHolder.GetInt(407492)
                        Dim typeItem4 As Object = App.LateIndexReader.InvokeGet(typeData4, typeArgs4, Nothing)
                        Dim typeArgs4b As Object() = New Object(App.ManifestKeyHolder.GetInt(407496) - 1) {}
                        typeArgs4b(App.ManifestKeyHolder.GetInt(407500)) = App.ManifestKeyHolder.GetInt(407504)
                        Dim isType4 As Boolean = isType3 Or App.StringComparer.CompareString(CType(App.LateIndexReader.InvokeGet(typeItem4, typeArgs4b, Nothing), ElementNode).DataType, App.ManifestDataHolder.GetString2(135176), App.ManifestKeyHolder.GetInt(407508) <> 0) = App.ManifestKeyHolder.GetInt(407512)

                        Dim typeData5 As Object = App.CellDataAccessor.GetData(cell)
                        Dim typeArgs5 As Object() = New Object(App.ManifestKeyHolder.GetInt(407516) - 1) {}
                        typeArgs5(App.ManifestKeyHolder.GetInt(407520)) = App.ManifestKeyHolder.GetInt(407524)
                        Dim typeItem5 As Object = App.LateIndexReader.InvokeGet(typeData5, typeArgs5, Nothing)
                        Dim typeArgs5b As Object() = New Object(App.ManifestKeyHolder.GetInt(407528) - 1) {}
                        typeArgs5b(App.ManifestKeyHolder.GetInt(407532)) = App.ManifestKeyHolder.GetInt(407536)
                        ' A match on any of the five data-type literals sends the cell down the
                        ' totals path. Every other cell goes to ProcessCell.
                        If isType4 Or App.StringComparer.CompareString(CType(App.LateIndexReader.InvokeGet(typeItem5, typeArgs5b, Nothing), ElementNode).DataType, App.ManifestDataHolder.GetString2(135336), App.ManifestKeyHolder.GetInt(407540) <> 0) = App.ManifestKeyHolder.GetInt(407544) Then
                            ' The back colour is compared with a SolidColor built from four
                            ' manifest values. A cell of a matching type but another colour gets
                            ' neither totals nor ProcessCell.
                            If App.ValueEqualsChecker.Matches(App.CellStyleColorReader.GetBackColor(App.CellStyleReader.GetStyle(cell)), New unvell.ReoGrid.Graphics.SolidColor(App.ManifestKeyHolder.GetInt(407548), App.ManifestKeyHolder.GetInt(407552), App.ManifestKeyHolder.GetInt(407556), App.ManifestKeyHolder.GetInt(407560))) Then
                                ' Row totals are updated with the cell's own extracted value
                                ' rather than the fixed string used in the numeric branch.
                                UpdateRowTotals(cell, ExtractCellValue(cell))
                                If _autoHighlight Then
                                    ' SumMatchingCells runs only when _autoHighlight is on, and
                                    ' always after that cell's totals are updated.
                                    SumMatchingCells(cell)
                                End If
                            End If
                        Else
                            ' Cells of any other data type go here regardless of their colour.
                            ProcessCell(cell)
                        End If
                    Next
                Finally
                    ' Runs even when a cast or callee throws, so the status session never stays
                    ' open past this handler.
                    App.SessionState.EndStatus()
                End Try
            End If
        Catch ex As Exception
            ' Covers both branches. Any exception, including the ElementNode casts, ends the whole
            ' handler after a single message.
            App.SessionState.ShowError(App.ExceptionFormatter.FormatMessage(ex))
        End Try
    End Sub

    ''' <summary>
    ''' Returns String.Empty when e never exceeds the loop's threshold. Otherwise each pass adds one
    ''' character.
    ''' </summary>
    Private Function ToColumnName(e As Integer) As String
        Dim remaining As Integer = e
        Dim result As String = String.Empty
        ' Each pass emits one character and shrinks remaining, and the loop stops once remaining
        ' falls to the threshold.
        While remaining > App.ManifestKeyHolder.GetInt(407584)
            ' The offset is subtracted before taking the modulus, so the remainder is measured
            ' from that offset.
            Dim remainder As Integer = ((remaining - App.ManifestKeyHolder.GetInt(407564)) Mod App.ManifestKeyHolder.GetInt(407568))
            ' The character code is a fixed base plus the remainder, so each remainder value maps
            ' to one character.
            Dim letter As Char = App.CharConverter.ToChar(App.ManifestKeyHolder.GetInt(407572) + remainder)
            ' The new character is passed ahead of the text built so far, so characters from later
            ' passes precede those from earlier ones.
            result = App.FilterBuilder.BuildFilter(App.CharToString.Convert(letter), result)
            ' The remainder is removed before dividing, and ToInt turns the quotient back into an
            ' Integer for the next pass.
            remaining = App.IntegerCaster.ToInt(((remaining - remainder) / App.ManifestKeyHolder.GetConstant(407576)))
        End While
        Return result
    End Function
End Class
