' Turns values read from worksheet cells into rows of a save table tied to a tree-grid node, and
' builds text references that locate cells in the workbook. SaveNodeValues takes the one to three
' values gathered in _indexList2 and turns each into a number through FormatCellValue. It adds one
' row per period context, updates totals and then saves. The cell readers clean text through
' NodeDoublequte, three Replace calls and ParseRoundedValue, some of them at ColumnOffset1 or
' ColumnOffset2 from a given cell. The node-expanding handler uses _isFilling as a guard and
' starts a short timer that later calls ON_Mouse_Click.
Imports AdvancedDataGridView
Imports DevExpress.XtraSpreadsheet
Imports BSXBRL.My.Resources

Partial Public Class Frm_Excel
    Inherits System.Windows.Forms.Form

#Region "Common Function"

    ''' <summary>
    ''' The count of _indexList2 sets how many rows are added: 3 gives Current and Prior, plus
    ''' Prior1 when the period check passes; 2 gives Current and Prior; 1 gives a single row whose
    ''' context depends on the grid column. Any other count adds no rows but still runs the totals
    ''' and save steps. The node's NodeText cell is overwritten for each row, so it ends up holding
    ''' the last value written.
    ''' </summary>
    Private Sub SaveNodeValues(e As TreeGridNode)

        Try

            ' This early exit skips the Clear call further down, so _indexList2 keeps whatever it
            ' held.
            If ShouldTagNode(e) = False Then
                If _isTagged = True Then
                    Dim result As DialogResult = MessageBox.Show(Messages.Excel_Cell_Data_Delete, Messages.Delete_Message)
                End If
                Exit Sub
            End If

            Dim dr_save As DataRow

            ' Values are matched to contexts by position: index 0 becomes Current, index 1 becomes
            ' Prior and index 2 becomes Prior1.
            If _indexList2.Count = 3 Then

                dr_save = dt_SaveData.NewRow
                ' The format code comes from an entry in the node's Tag. If FormatCellValue fails
                ' it returns an empty string, CDbl("") throws, and the Catch below clears the
                ' list.
                dr_save(EN.NodeText) = CDbl(FormatCellValue(CStr(_indexList2(0)), CStr(e.Tag(AppHelpers.EnumLookup.GetInt(214472)))))
                ' The grid cell gets back the same number stored in the row, after it passes
                ' through NodeDoublequte.
                e.Cells(EN.NodeText).Value = CDbl(NodeDoublequte(dr_save(EN.NodeText)))
                dr_save(EN.Sync_Node_ID) = e.Tag(AppHelpers.EnumLookup.GetInt(214488))
                dr_save(EN.Context) = EN.ContextCurrent
                dr_save(EN.Remark) = ""
                FormatCell(CStr(dr_save(EN.Remark)), AppHelpers.EnumLookup.GetConstant(214492))
                dr_save(EN.Element_ID) = ""
                dr_save(EN.Order_id) = ""
                dt_SaveData.Rows.Add(dr_save)

                dr_save = dt_SaveData.NewRow
                dr_save(EN.NodeText) = CDbl(FormatCellValue(CStr(_indexList2(1)), CStr(e.Tag(AppHelpers.EnumLookup.GetInt(214512)))))
                e.Cells(EN.NodeText).Value = CDbl(NodeDoublequte(dr_save(EN.NodeText)))
                dr_save(EN.Sync_Node_ID) = e.Tag(AppHelpers.EnumLookup.GetInt(214528))
                dr_save(EN.Context) = EN.ContextPrior
                dr_save(EN.Remark) = ""
                FormatCell(CStr(dr_save(EN.Remark)), AppHelpers.EnumLookup.GetConstant(214532))
                dr_save(EN.Element_ID) = ""
                dr_save(EN.Order_id) = ""
                dt_SaveData.Rows.Add(dr_save)

                ' The third value is saved only when maxPeriod equals PriorMaxYears. Otherwise it
                ' is left unused and is cleared with the rest of the list at the end.
                If maxPeriod = PriorMaxYears Then
                    dr_save = dt_SaveData.NewRow
                    dr_save(EN.NodeText) = CDbl(FormatCellValue(CStr(_indexList2(2)), CStr(e.Tag(AppHelpers.EnumLookup.GetInt(214556)))))
                    e.Cells(EN.NodeText).Value = CDbl(NodeDoublequte(dr_save(EN.NodeText)))
                    dr_save(EN.Sync_Node_ID) = e.Tag(AppHelpers.EnumLookup.GetInt(214572))
                    dr_save(EN.Context) = EN.ContextPrior1
                    dr_save(EN.Remark) = ""
                    FormatCell(CStr(dr_save(EN.Remark)), AppHelpers.EnumLookup.GetConstant(214576))
                    dr_save(EN.Element_ID) = ""
                    dr_save(EN.Order_id) = ""
                    dt_SaveData.Rows.Add(dr_save)
                End If

            ElseIf _indexList2.Count = 1 Then

                ' The single value is converted once, and the grid's current column then decides
                ' which period context it is saved under.
                Dim ced As Double = CDbl(FormatCellValue(CStr(_indexList2(0)), CStr(e.Tag(AppHelpers.EnumLookup.GetInt(214600)))))
                ' For example, if the current column index equals the first looked-up number, the
                ' value is saved as Prior. If it equals the second, it is saved as Prior1.
                If tgv_Taxonomy.CurrentCell.ColumnIndex = AppHelpers.EnumLookup.GetInt(214604) Then
                    e.Cells(EN.NodeText).Value = Val(ced)
                    dr_save = dt_SaveData.NewRow
                    dr_save(EN.NodeText) = Val(ced)
                    dr_save(EN.Sync_Node_ID) = e.Tag(AppHelpers.EnumLookup.GetInt(214620))
                    dr_save(EN.Context) = EN.ContextPrior
                    dr_save(EN.Remark) = ""
                    FormatCell(CStr(dr_save(EN.Remark)), AppHelpers.EnumLookup.GetConstant(214624))
                    dr_save(EN.Element_ID) = ""
                    dr_save(EN.Order_id) = ""
                    dt_SaveData.Rows.Add(dr_save)
                ElseIf tgv_Taxonomy.CurrentCell.ColumnIndex = AppHelpers.EnumLookup.GetInt(214632) Then
                    e.Cells(EN.NodeText).Value = Val(ced)
                    dr_save = dt_SaveData.NewRow
                    dr_save(EN.NodeText) = Val(ced)
                    dr_save(EN.Sync_Node_ID) = e.Tag(AppHelpers.EnumLookup.GetInt(214648))
                    dr_save(EN.Context) = EN.ContextPrior1
                    dr_save(EN.Remark) = ""
                    FormatCell(CStr(dr_save(EN.Remark)), AppHelpers.EnumLookup.GetConstant(214652))
                    dr_save(EN.Element_ID) = ""
                    dr_save(EN.Order_id) = ""
                    dt_SaveData.Rows.Add(dr_save)
                Else
                    e.Cells(EN.NodeText).Value = Val(ced)
                    dr_save = dt_SaveData.NewRow
                    dr_save(EN.NodeText) = Val(ced)
                    dr_save(EN.Sync_Node_ID) = e.Tag(AppHelpers.EnumLookup.GetInt(214672))
                    dr_save(EN.Context) = EN.ContextCurrent
                    dr_save(EN.Remark) = ""
                    FormatCell(CStr(dr_save(EN.Remark)), AppHelpers.EnumLookup.GetConstant(214676))
                    dr_save(EN.Element_ID) = ""
                    dr_save(EN.Order_id) = ""
                    dt_SaveData.Rows.Add(dr_save)
                End If

            ElseIf _indexList2.Count = 2 Then

                ' With two values, no Prior1 row is written, whatever maxPeriod holds.
                dr_save = dt_SaveData.NewRow
                dr_save(EN.NodeText) = CDbl(FormatCellValue(CStr(_indexList2(0)), CStr(e.Tag(AppHelpers.EnumLookup.GetInt(214700)))))
                e.Cells(EN.NodeText).Value = CDbl(NodeDoublequte(dr_save(EN.NodeText)))
                dr_save(EN.Sync_Node_ID) = e.Tag(AppHelpers.EnumLookup.GetInt(214716))
                dr_save(EN.Context) = EN.ContextCurrent
                dr_save(EN.Remark) = ""
                FormatCell(CStr(dr_save(EN.Remark)), AppHelpers.EnumLookup.GetConstant(214720))
                dr_save(EN.Element_ID) = ""
                dr_save(EN.Order_id) = ""
                dt_SaveData.Rows.Add(dr_save)

                dr_save = dt_SaveData.NewRow
                dr_save(EN.NodeText) = CDbl(FormatCellValue(CStr(_indexList2(1)), CStr(e.Tag(AppHelpers.EnumLookup.GetInt(214740)))))
                e.Cells(EN.NodeText).Value = CDbl(NodeDoublequte(dr_save(EN.NodeText)))
                dr_save(EN.Sync_Node_ID) = e.Tag(AppHelpers.EnumLookup.GetInt(214756))
                dr_save(EN.Context) = EN.ContextPrior
                dr_save(EN.Remark) = ""
                FormatCell(CStr(dr_save(EN.Remark)), AppHelpers.EnumLookup.GetConstant(214760))
                dr_save(EN.Element_ID) = ""
                dr_save(EN.Order_id) = ""
                dt_SaveData.Rows.Add(dr_save)

            End If

            ' The Tag text is compared in upper case, so the marker check ignores case. When the
            ' marker is found, the parent node's totals are updated before the taxonomy step. In
            ' both branches, a non-empty taxonomy value triggers a recalculation, and an empty one
            ' leads to ReleaseObject on the Tag entry.
            If CStr(e.Tag(AppHelpers.EnumLookup.GetInt(214776))).ToUpper.Contains(AppHelpers.ManifestDataHolder.GetString2(158472)) Then
                UpdateNodeTotals(e.Parent)
                If GetTaxonomyValue(CStr(e.Tag(AppHelpers.EnumLookup.GetInt(214788)))) <> "" Then
                    RecalculateTaxonomyTotals(CStr(e.Tag(AppHelpers.EnumLookup.GetInt(214804))))
                Else
                    ReleaseObject(e.Tag(AppHelpers.EnumLookup.GetInt(214816)))
                End If
            Else
                If GetTaxonomyValue(CStr(e.Tag(AppHelpers.EnumLookup.GetInt(214828)))) <> "" Then
                    RecalculateTaxonomyTotals(CStr(e.Tag(AppHelpers.EnumLookup.GetInt(214844))))
                Else
                    ReleaseObject(e.Tag(AppHelpers.EnumLookup.GetInt(214856)))
                End If
            End If

            ' Rows are saved first and the current grid node is synced afterwards. Clearing the
            ' list last means the next selection starts with no leftover values.
            SaveTaxonomyData()
            SyncNodeRows(tgv_Taxonomy.CurrentNode)
            _indexList2.Clear()

        Catch ex As Exception
            ' The list is cleared on failure as well, so a half-processed set of values is never
            ' carried into the next save.
            _indexList2.Clear()
            MsgBox("Error Excel_ID_data Function  : " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Joins _docId, row index + 1, column index + 1 and sheet index + 1 with separator strings,
    ''' turning the spreadsheet's zero-based indexes into one-based numbers. For example, row 0 and
    ''' column 2 on the first sheet give 1, 3 and 1. The argument must be a spreadsheet Cell, and
    ''' with no Try here a failed cast reaches the caller.
    ''' </summary>
    Private Function BuildCellReference(ByVal e As Object) As String
        Dim cellRef As String = ""
        cellRef = CStr(_docId) & AppHelpers.ManifestDataHolder.GetString2(59025) & CStr(CType(e, DevExpress.Spreadsheet.Cell).RowIndex + 1) & AppHelpers.ManifestDataHolder.GetString2(4555) & CStr(CType(e, DevExpress.Spreadsheet.Cell).ColumnIndex + 1) & AppHelpers.ManifestDataHolder.GetString2(285665) & CStr(Spreadsheet.ActiveWorksheet.Index + 1)
        Return cellRef
    End Function

    ''' <summary>
    ''' When f matches the special format code (trimmed and compared case-insensitively), the raw
    ''' Value is used. Otherwise DisplayText is passed through NodeDoublequte. Both paths remove one
    ''' string, replace another, remove a third, and then round through ParseRoundedValue with f.
    ''' Any error shows a message and returns an empty string.
    ''' </summary>
    Private Function GetCellText(ByVal e As Object, Optional ByVal f As String = "") As String
        Try
            GetCellText = ""
            If f.Trim.ToUpper = AppHelpers.ManifestDataHolder.GetString2(135336).ToUpper Then
                GetCellText = CStr(ParseRoundedValue(Replace(Replace(Replace(CType(e, DevExpress.Spreadsheet.Cell).Value.ToString, AppHelpers.ManifestDataHolder.GetString2(4555), ""), AppHelpers.ManifestDataHolder.GetString2(80682), AppHelpers.ManifestDataHolder.GetString2(6934)), AppHelpers.ManifestDataHolder.GetString2(43345), ""), f))
            Else
                GetCellText = CStr(ParseRoundedValue(Replace(Replace(Replace(NodeDoublequte(CType(e, DevExpress.Spreadsheet.Cell).DisplayText), AppHelpers.ManifestDataHolder.GetString2(4555), ""), AppHelpers.ManifestDataHolder.GetString2(80682), AppHelpers.ManifestDataHolder.GetString2(6934)), AppHelpers.ManifestDataHolder.GetString2(43345), ""), f))
            End If
        Catch ex As Exception
            MsgBox(AppHelpers.ManifestDataHolder.GetString2(361829) & ex.Message)
            GetCellText = ""
        End Try
    End Function

    ''' <summary>
    ''' This is the string counterpart of GetCellText. It has one extra path: under the special
    ''' format code, when the text contains a marker string, the marker is also removed. The rest is
    ''' converted through Double and Decimal, multiplied by a looked-up constant, and returned
    ''' without going through ParseRoundedValue. Text that does not parse as a number lands in the
    ''' Catch and comes back as an empty string.
    ''' </summary>
    Private Function FormatCellValue(ByVal e As String, Optional ByVal f As String = "") As String
        Try
            FormatCellValue = ""
            If f.Trim.ToUpper = AppHelpers.ManifestDataHolder.GetString2(135336).ToUpper Then
                If e.Trim.Contains(AppHelpers.ManifestDataHolder.GetString2(44521)) Then
                    FormatCellValue = CStr(CDec(CDbl(CDec(CDbl(Trim(Replace(Replace(Replace(Replace(NodeDoublequte(e), AppHelpers.ManifestDataHolder.GetString2(44521), ""), AppHelpers.ManifestDataHolder.GetString2(4555), ""), AppHelpers.ManifestDataHolder.GetString2(80682), AppHelpers.ManifestDataHolder.GetString2(6934)), AppHelpers.ManifestDataHolder.GetString2(43345), ""))))) * AppHelpers.EnumLookup.GetConstant(214912)))
                    Exit Function
                End If
            End If
            FormatCellValue = CStr(ParseRoundedValue(Replace(Replace(Replace(NodeDoublequte(e.Trim), AppHelpers.ManifestDataHolder.GetString2(4555), ""), AppHelpers.ManifestDataHolder.GetString2(80682), AppHelpers.ManifestDataHolder.GetString2(6934)), AppHelpers.ManifestDataHolder.GetString2(43345), ""), f))
        Catch ex As Exception
            MsgBox(AppHelpers.ManifestDataHolder.GetString2(361874) & ex.Message)
            FormatCellValue = ""
        End Try
    End Function

    ''' <summary>
    ''' Same layout as BuildCellReference, but the column is shifted by ColumnOffset1. For example,
    ''' column index 2 with an offset of 1 gives column number 4.
    ''' </summary>
    Private Function BuildOffsetCellReference1(ByVal e As Object) As String
        Dim cellRef As String = ""
        cellRef = CStr(_docId) & AppHelpers.ManifestDataHolder.GetString2(59025) & CStr(CType(e, DevExpress.Spreadsheet.Cell).RowIndex + 1) & AppHelpers.ManifestDataHolder.GetString2(4555) & CStr(CType(e, DevExpress.Spreadsheet.Cell).ColumnIndex + 1 + ColumnOffset1) & AppHelpers.ManifestDataHolder.GetString2(285665) & CStr(Spreadsheet.ActiveWorksheet.Index + 1)
        Return cellRef
    End Function

    ''' <summary>
    ''' Same as BuildOffsetCellReference1, except the column is shifted by ColumnOffset2.
    ''' </summary>
    Private Function BuildOffsetCellReference2(ByVal e As Object) As String
        Dim cellRef As String = ""
        cellRef = CStr(_docId) & AppHelpers.ManifestDataHolder.GetString2(59025) & CStr(CType(e, DevExpress.Spreadsheet.Cell).RowIndex + 1) & AppHelpers.ManifestDataHolder.GetString2(4555) & CStr(CType(e, DevExpress.Spreadsheet.Cell).ColumnIndex + 1 + ColumnOffset2) & AppHelpers.ManifestDataHolder.GetString2(285665) & CStr(Spreadsheet.ActiveWorksheet.Index + 1)
        Return cellRef
    End Function

    ''' <summary>
    ''' Reads the cell in the same row at column index + ColumnOffset2 and cleans it like
    ''' GetCellText. The raw Value is used under the special format code, and trimmed DisplayText is
    ''' used otherwise. A target column outside the sheet throws and returns an empty string after a
    ''' message.
    ''' </summary>
    Private Function GetRightCellText(ByVal e As Object, Optional ByVal f As String = "") As String
        Try
            GetRightCellText = ""
            If f.Trim.ToUpper = AppHelpers.ManifestDataHolder.GetString2(135336).ToUpper Then
                GetRightCellText = CStr(ParseRoundedValue(Replace(Replace(Replace(Spreadsheet.ActiveWorksheet.Cells(CType(e, DevExpress.Spreadsheet.Cell).RowIndex, CInt(Val(CType(e, DevExpress.Spreadsheet.Cell).ColumnIndex) + ColumnOffset2)).Value.ToString, AppHelpers.ManifestDataHolder.GetString2(4555), ""), AppHelpers.ManifestDataHolder.GetString2(80682), AppHelpers.ManifestDataHolder.GetString2(6934)), AppHelpers.ManifestDataHolder.GetString2(43345), ""), f))
            Else
                GetRightCellText = CStr(ParseRoundedValue(Replace(Replace(Replace(Trim(NodeDoublequte(Spreadsheet.ActiveWorksheet.Cells(CType(e, DevExpress.Spreadsheet.Cell).RowIndex, CInt(Val(CType(e, DevExpress.Spreadsheet.Cell).ColumnIndex) + ColumnOffset2)).DisplayText)), AppHelpers.ManifestDataHolder.GetString2(4555), ""), AppHelpers.ManifestDataHolder.GetString2(80682), AppHelpers.ManifestDataHolder.GetString2(6934)), AppHelpers.ManifestDataHolder.GetString2(43345), ""), f))
            End If
        Catch ex As Exception
            MsgBox(AppHelpers.ManifestDataHolder.GetString2(361925) & ex.Message)
            GetRightCellText = ""
        End Try
    End Function

    ''' <summary>
    ''' This mirrors GetRightCellText but uses ColumnOffset1, the same offset that
    ''' BuildOffsetCellReference1 and ReadCellValue use.
    ''' </summary>
    Private Function GetLeftCellText(ByVal e As Object, Optional ByVal f As String = "") As String
        Try
            GetLeftCellText = ""
            If f.Trim.ToUpper = AppHelpers.ManifestDataHolder.GetString2(135336).ToUpper Then
                GetLeftCellText = CStr(ParseRoundedValue(Replace(Replace(Replace(Spreadsheet.ActiveWorksheet.Cells(CType(e, DevExpress.Spreadsheet.Cell).RowIndex, CInt(Val(CType(e, DevExpress.Spreadsheet.Cell).ColumnIndex) + ColumnOffset1)).Value.ToString, AppHelpers.ManifestDataHolder.GetString2(4555), ""), AppHelpers.ManifestDataHolder.GetString2(80682), AppHelpers.ManifestDataHolder.GetString2(6934)), AppHelpers.ManifestDataHolder.GetString2(43345), ""), f))
            Else
                GetLeftCellText = CStr(ParseRoundedValue(Replace(Replace(Replace(Trim(NodeDoublequte(Spreadsheet.ActiveWorksheet.Cells(CType(e, DevExpress.Spreadsheet.Cell).RowIndex, CInt(Val(CType(e, DevExpress.Spreadsheet.Cell).ColumnIndex) + ColumnOffset1)).DisplayText)), AppHelpers.ManifestDataHolder.GetString2(4555), ""), AppHelpers.ManifestDataHolder.GetString2(80682), AppHelpers.ManifestDataHolder.GetString2(6934)), AppHelpers.ManifestDataHolder.GetString2(43345), ""), f))
            End If
        Catch ex As Exception
            MsgBox(AppHelpers.ManifestDataHolder.GetString2(361982) & ex.Message)
            GetLeftCellText = ""
        End Try
    End Function

    ''' <summary>
    ''' Reads the raw Value at column index + ColumnOffset1 and always rounds with an empty format
    ''' code. Unlike the other readers, it shows no message on error and just returns an empty
    ''' string.
    ''' </summary>
    Private Function ReadCellValue(ByVal e As Object) As String
        Try
            ReadCellValue = ""
            ReadCellValue = CStr(ParseRoundedValue(Replace(Replace(Replace(Trim(NodeDoublequte(Spreadsheet.ActiveWorksheet.Cells(CType(e, DevExpress.Spreadsheet.Cell).RowIndex, CInt(Val(CType(e, DevExpress.Spreadsheet.Cell).ColumnIndex) + ColumnOffset1)).Value)), AppHelpers.ManifestDataHolder.GetString2(4555), ""), AppHelpers.ManifestDataHolder.GetString2(80682), AppHelpers.ManifestDataHolder.GetString2(6934)), AppHelpers.ManifestDataHolder.GetString2(43345), ""), ""))
        Catch ex As Exception
            ReadCellValue = ""
        End Try
    End Function

    ''' <summary>
    ''' Returns the trimmed display text of the label column in the same row as the given cell.
    ''' There is no error handling, so a bad cast or index reaches the caller.
    ''' </summary>
    Private Function ReadLabelText(ByVal e As Object) As String
        Dim labelText As String = ""
        ' Here LabelCol - 1 is passed as the zero-based column index.
        labelText = Trim(NodeDoublequte(Spreadsheet.ActiveWorksheet.Cells(CType(e, DevExpress.Spreadsheet.Cell).RowIndex, LabelCol - 1).DisplayText))
        Return labelText
    End Function

    ''' <summary>
    ''' Always returns two items: a label text and its cell reference. The label column of the
    ''' active row is checked first. If it is empty, the columns to the left of the active cell are
    ''' scanned and the first non-empty one is used. If nothing is found, two empty strings are
    ''' returned; on error, a message string and an empty string.
    ''' </summary>
    Private Function GetLabelHierarchy() As List(Of String)
        Dim labels As List(Of String) = New List(Of String)
        Try
            If Len(Trim(NodeDoublequte(Spreadsheet.ActiveWorksheet.Cells(Spreadsheet.ActiveCell.RowIndex, LabelCol - 1).Value))) >= 1 Then
                labels.Add(Trim(Spreadsheet.ActiveWorksheet.Cells(Spreadsheet.ActiveCell.RowIndex, LabelCol - 1).Value.ToString))
                ' LabelCol is already one-based, so it goes into the reference unchanged, while
                ' the cell read above uses LabelCol - 1.
                labels.Add(CStr(_docId) & AppHelpers.ManifestDataHolder.GetString2(59025) & CStr(Spreadsheet.ActiveCell.RowIndex + 1) & AppHelpers.ManifestDataHolder.GetString2(4555) & CStr(LabelCol) & AppHelpers.ManifestDataHolder.GetString2(285665) & CStr(Spreadsheet.ActiveWorksheet.Index + 1))
                Return labels
            End If
            ' For example, if the active cell is at column index 4 and column index 1 is the first
            ' non-empty one, the reference gets column number 2. If the active cell is in column
            ' 0, the loop does not run.
            For i As Integer = 0 To Spreadsheet.ActiveCell.ColumnIndex - 1
                If Len(Trim(NodeDoublequte(Spreadsheet.ActiveWorksheet.Cells(Spreadsheet.ActiveCell.RowIndex, i).Value))) >= 1 Then
                    labels.Add(Trim(Spreadsheet.ActiveWorksheet.Cells(Spreadsheet.ActiveCell.RowIndex, i).Value.ToString))
                    labels.Add(CStr(_docId) & AppHelpers.ManifestDataHolder.GetString2(59025) & CStr(Spreadsheet.ActiveCell.RowIndex + 1) & AppHelpers.ManifestDataHolder.GetString2(4555) & CStr(i + 1) & AppHelpers.ManifestDataHolder.GetString2(285665) & CStr(Spreadsheet.ActiveWorksheet.Index + 1))
                    Return labels
                End If
            Next
            labels.Add("")
            labels.Add("")
        Catch ex As Exception
            labels.Add(AppHelpers.ManifestDataHolder.GetString2(362029))
            labels.Add("")
        End Try
        Return labels
    End Function

#End Region

#Region "Mouse Click Event "

    ''TAX_POINT_NODE_EXPANDING
    Private Sub RunExportOnce(ByVal sender As Object, ByVal e As ExpandingEventArgs) Handles tgv_Taxonomy.NodeExpanding

        ' Stopping and then re-enabling the refresh timer restarts its full interval, so repeated
        ' expansions keep pushing the next tick back.
        RefreshTimer.Stop()
        RefreshTimer.Enabled = True

        ' _isFilling is set here but never reset in this handler, so later expansions skip the
        ' processing until other code clears the flag.
        If Not _isFilling Then
            _isFilling = True
            Try
                ProcessCurrentNode(True)
            Finally
                ' The timer is created in Finally, so ON_Mouse_Click still gets its call 500 ms
                ' later even if ProcessCurrentNode throws. Nothing here stops or disposes the
                ' timer after its first tick.
                Dim clickTimer As Timer = New Timer
                clickTimer.Interval = 500
                AddHandler clickTimer.Tick, AddressOf ON_Mouse_Click
                clickTimer.Start()
            End Try
        End If
    End Sub

#End Region

End Class
