' Looks up mapped column names in the Excel_Map table and keeps the taxonomy tree grid in step
' with cell tags stored in the COMT_CellType table. Tree nodes are reached through lookup tables
' that hold a comma-separated index path, and a found node is checked against its Tag before it is
' returned. GetSelectionStatus and IsTagged turn the current tree node and the spreadsheet
' selection into a status code. RebuildTaxonomyRows removes a cell's tag rows, refreshes the
' affected nodes' cells and totals, and records blank source rows, while SaveToServer writes one
' NodeLock row through the remote server and reloads the tree when the insert succeeds.
Imports DevExpress.XtraSpreadsheet
Imports DevExpress.Spreadsheet
Imports AdvancedDataGridView
Imports App

Partial Public Class Frm_Excel
    Inherits Form


    ''' <summary>
    ''' Returns Column_NAME of the first Excel_Map row whose Column_NO equals columnNo. The filter
    ''' has no quotes, so Column_NO is compared as a number. When nothing matches, or the Select
    ''' throws (for example if the table is missing), the result is an empty string.
    ''' </summary>
    Private Function LookupValueAt(ByVal columnNo As Integer) As Object
        Try

            If AppSettings.ExportData.Tables("Excel_Map").Select("Column_NO=" & columnNo).Length > 0 Then

                Return AppSettings.ExportData.Tables("Excel_Map").Select("Column_NO=" & columnNo)(0)("Column_NAME")

            Else

                Return ""

            End If

        Catch ex As Exception

            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Returns Column_NAME of the first matching Excel_Map row, or the integer 0 on a miss or on
    ''' any exception, which differs from the empty string LookupValueAt gives. All three arguments
    ''' pass through SessionState.ToText before they are placed in the filter.
    ''' </summary>
    Private Function LookupValue(ByVal elementCode As String, ByVal dataValue As String, Optional ByVal columnNo As String = "", Optional ByVal typeKind As String = "") As Object
        Try
            elementCode = SessionState.ToText(elementCode)
            dataValue = SessionState.ToText(dataValue)
            columnNo = SessionState.ToText(columnNo)
            ' columnNo takes priority, and typeKind is ignored whenever columnNo is non-empty.
            ' Example: with columnNo "" and typeKind "2", the filter becomes Element_Code,
            ' Data_Value and Type_Kind='2'.
            If columnNo <> "" Then

                If AppSettings.ExportData.Tables("Excel_Map").Select("Column_NO='" & columnNo & "' AND Data_Value='" & dataValue & "'").Length > 0 Then

                    Return AppSettings.ExportData.Tables("Excel_Map").Select("Column_NO='" & columnNo & "' AND Data_Value='" & dataValue & "'")(0)("Column_NAME")

                Else

                    Return 0

                End If

            ElseIf typeKind <> "" Then

                If AppSettings.ExportData.Tables("Excel_Map").Select("Element_Code='" & elementCode & "' AND Data_Value='" & dataValue & "' AND Type_Kind='" & typeKind & "'").Length > 0 Then

                    Return AppSettings.ExportData.Tables("Excel_Map").Select("Element_Code='" & elementCode & "' AND Data_Value='" & dataValue & "' AND Type_Kind='" & typeKind & "'")(0)("Column_NAME")

                Else

                    Return 0

                End If

            Else

                If AppSettings.ExportData.Tables("Excel_Map").Select("Element_Code='" & elementCode & "' AND Data_Value='" & dataValue & "'").Length > 0 Then

                    If AppSettings.ExportData.Tables("Excel_Map").Select("Element_Code='" & elementCode & "' AND Data_Value='" & dataValue & "'").Length > 0 Then

                        ' When more than one row matches the element and value, a row whose
                        ' Data_Source is the literal '是' is preferred. Otherwise the first match
                        ' is used.
                        If AppSettings.ExportData.Tables("Excel_Map").Select("Element_Code='" & elementCode & "' AND Data_Source='是' AND Data_Value='" & dataValue & "'").Length > 0 Then

                            Return AppSettings.ExportData.Tables("Excel_Map").Select("Element_Code='" & elementCode & "' AND Data_Source='是' AND Data_Value='" & dataValue & "'")(0)("Column_NAME")

                        Else

                            Return AppSettings.ExportData.Tables("Excel_Map").Select("Element_Code='" & elementCode & "' AND Data_Value='" & dataValue & "'")(0)("Column_NAME")

                        End If

                    Else

                        Return AppSettings.ExportData.Tables("Excel_Map").Select("Element_Code='" & elementCode & "' AND Data_Value='" & dataValue & "'")(0)("Column_NAME")

                    End If

                Else

                    Return 0

                End If

            End If

        Catch ex As Exception

            Return 0
        End Try
    End Function

    ''' <summary>
    ''' The location string comes from _fullPathTable by fullPath, falling back to _expandedNodes by
    ''' key, and the method returns Nothing when neither table has an entry.
    ''' </summary>
    Private Function FindNodeByKey(ByVal key As Integer, ByVal fullPath As String) As TreeGridNode
        Dim location As String = CStr(_fullPathTable(fullPath))
        If location Is Nothing Then
            location = CStr(_expandedNodes(key))
            If location Is Nothing Then Return Nothing
        End If

        Dim parts As Array = location.Split(",")
        Dim node As TreeGridNode = Nothing

        ' The location lists child indexes from the deepest level up, so the walk runs from the
        ' last entry to the first, and trailing empty entries are skipped. Example: "3,0," splits
        ' into "3", "0" and "", which yields tgv_Taxonomy.Nodes(0).Nodes(3).
        For i As Integer = parts.Length - 1 To 0 Step -1
            If CStr(parts(i)) <> "" Then
                If node IsNot Nothing Then
                    node = node.Nodes(CInt(Val(parts(i))))
                Else
                    node = tgv_Taxonomy.Nodes(CInt(Val(parts(i))))
                End If
            End If
        Next

        ' The node is returned only when its Tag(2) equals key as a number, so a location that
        ' points at a different node gives Nothing.
        If Val(node.Tag(2)) = key Then
            Return node
        Else
            Return Nothing
        End If

    End Function

    ''' <summary>
    ''' The result is a status code in which 1 means tag rows exist for the node's path, 2 means the
    ''' selected cell is tagged, 3 means both, and 0 means neither. Any exception also gives 0.
    ''' </summary>
    Private Function GetSelectionStatus() As Integer
        Try
            Dim atBeginNode As TreeGridNode
            Dim atBeginChild As Boolean
            Dim oRowT() As DataRow

            ' When Panel1 is visible, the path is the FullPath of the ElementNode behind
            ' SecondaryTree's current node joined with Tag(0) of the taxonomy's current node, and
            ' only rows on _activeSheetName count. Single quotes are doubled so the path stays a
            ' valid filter literal.
            If Panel1.Visible = True Then
                atBeginNode = SecondaryTree.CurrentNode
                atBeginChild = IsTagged(Me.Spreadsheet.Selection)

                oRowT = AppSettings.ExportData.Tables("COMT_CellType").Select("Parent_Path='" & CStr(CType(atBeginNode.Tag, ElementNode).FullPath & tgv_Taxonomy.CurrentNode.Tag(0)).Replace("'", "''") & "' AND Sheet_Name='" & _activeSheetName & "'")

                If atBeginChild And oRowT.Length > 0 Then
                    Return 3
                ElseIf oRowT.Length > 0 Then
                    Return 1
                ElseIf atBeginChild Then
                    Return 2
                Else
                    Return 0
                End If

            End If

            Dim currentNode As TreeGridNode = tgv_Taxonomy.CurrentNode
            Dim isCellTagged As Boolean = IsTagged(Me.Spreadsheet.Selection)
            Dim oRow() As DataRow

            ' With chk_AutoTag checked, only tag rows whose Type_Kind equals AppSettings.Original
            ' count toward the status.
            If chk_AutoTag.Checked Then
                oRow = AppSettings.ExportData.Tables("COMT_CellType").Select("Parent_Path='" & CStr(currentNode.Tag(1)).Replace("'", "''") & "' AND Type_Kind=" & AppSettings.Original)
            Else
                oRow = AppSettings.ExportData.Tables("COMT_CellType").Select("Parent_Path='" & CStr(currentNode.Tag(1)).Replace("'", "''") & "'")
            End If

            If isCellTagged And oRow.Length > 0 Then
                Return 3
            ElseIf oRow.Length > 0 Then
                Return 1
            ElseIf isCellTagged Then
                Return 2
            Else
                Return 0
            End If

        Catch ex As Exception

            Return 0
        End Try
    End Function

    ''' <summary>
    ''' True when a COMT_CellType row carries either the cell's own reference or the one from
    ''' BuildOffsetCellReference1, and the direct reference is checked first. There is no Try here,
    ''' so a failure reaches the caller.
    ''' </summary>
    Private Function IsTagged(ByVal cell As Object) As Boolean

        If AppSettings.ExportData.Tables("COMT_CellType").Select("Cell_No='" & BuildCellReference(cell) & "'").Length > 0 Then
            Return True
        ElseIf AppSettings.ExportData.Tables("COMT_CellType").Select("Cell_No='" & BuildOffsetCellReference1(cell) & "'").Length > 0 Then
            Return True
        Else
            Return False
        End If

    End Function

    ''' <summary>
    ''' Resolves the node from _fullPathTable only, using the same bottom-up index walk as
    ''' FindNodeByKey.
    ''' </summary>
    Private Function FindNodeByPath(ByVal path As String) As TreeGridNode
        Dim location As String = CStr(_fullPathTable(path))
        If location Is Nothing Then
            Return Nothing
        Else
            Dim parts As Array = location.Split(",")
            Dim node As TreeGridNode = Nothing
            ' An index error during the walk is swallowed and leaves node at the last level
            ' reached. The Tag(1) comparison below then rejects that partial result.
            Try

                For i As Integer = parts.Length - 1 To 0 Step -1
                    If CStr(parts(i)) <> "" Then
                        If node IsNot Nothing Then
                            node = node.Nodes(CInt(Val(parts(i))))
                        Else
                            node = tgv_Taxonomy.Nodes(CInt(Val(parts(i))))
                        End If
                    End If
                Next

            Catch ex As Exception

            End Try

            If node IsNot Nothing AndAlso node.Tag(1) = path Then
                Return node
            Else
                Return Nothing
            End If
        End If

    End Function

    ''' <summary>
    ''' Clears every tag row for the cell, first under its direct reference and then under the
    ''' offset reference. The direct pass updates column 2 from Original rows, and the offset pass
    ''' updates column 3 from Current rows.
    ''' </summary>
    Private Sub RebuildTaxonomyRows(ByVal cell As Object)
        Try

            If AppSettings.ExportData.Tables("COMT_CellType").Select("Cell_No='" & BuildCellReference(cell) & "'").Length > 0 Then
                Dim node As TreeGridNode = Nothing
                Dim sourceRowsAdded As Boolean = False

                ' Select returns an array, so removing rows inside the loop does not disturb the
                ' iteration.
                For Each oRow As DataRow In AppSettings.ExportData.Tables("COMT_CellType").Select("Cell_No='" & BuildCellReference(cell) & "'")

                    Dim yFullPath As String = CStr(oRow("Parent_Path"))

                    Try
                        ' A failed removal is ignored. AcceptChanges then commits the table, so
                        ' the Compute and Select calls below see it without the removed row.
                        AppSettings.ExportData.Tables("COMT_CellType").Rows.Remove(oRow)
                    Catch ex As Exception

                    End Try

                    AppSettings.ExportData.Tables("COMT_CellType").AcceptChanges()

                    ' If the path is no longer in the tree, node is Nothing, and the next line
                    ' raises into the outer Catch. Later rows are then left untouched.
                    node = FindNodeByPath(yFullPath)

                    ' Column 2 shows the largest Column_Name still tagged under this path with
                    ' Type_Kind Original.
                    node.Cells(2).Value = Format(AppSettings.ExportData.Tables("COMT_CellType").Compute("Max(Column_Name)", "Parent_Path='" & SessionState.ToText(yFullPath) & "' AND Type_Kind=" & AppSettings.Original))

                    ' A marker of 1 in column 4 is cleared only after no Original rows remain for
                    ' the path.
                    If Val(node.Cells(4).Value) = 1 And AppSettings.ExportData.Tables("COMT_CellType").Select("Parent_Path='" & SessionState.ToText(yFullPath) & "' AND Type_Kind=" & AppSettings.Original).Length = 0 Then
                        node.Cells(4).Value = ""
                    End If

                    ' Two blank source rows, one for Original and one for Current, are added once
                    ' per reference whatever the row count. Example: three tag rows on one cell
                    ' still add only two source rows.
                    If Not sourceRowsAdded Then
                        _sourceTable.Rows.Add(New Object() {BuildCellReference(cell), "", "", "", AppSettings.Original})
                        _sourceTable.Rows.Add(New Object() {BuildCellReference(cell), "", "", "", AppSettings.Current})
                        sourceRowsAdded = True
                    End If

                    ' Saved values for the cell are deleted and committed. After the first row of
                    ' the loop, none are left to delete.
                    For Each dr As DataRow In dt_SaveData.Select("Cell_No='" & BuildCellReference(cell) & "'")
                        dr.Delete()
                    Next dr

                    dt_SaveData.AcceptChanges()

                    ' Nodes whose Tag(3) contains "4" also refresh their parent's totals before
                    ' their own totals are recalculated.
                    If Trim(CStr(node.Tag(3))).Contains("4") Then

                        UpdateNodeTotals(node.Parent)

                        ' A non-empty taxonomy value for Tag(0) selects the string-keyed
                        ' recalculation.
                        If GetTaxonomyValue(CStr(node.Tag(0))) <> "" Then
                            RecalculateTaxonomyTotals(CStr(node.Tag(0)))
                        Else
                            ' Tag(0) has to convert to a number on this path. Any exception ends
                            ' the whole method with its message shown, and rows already removed stay removed.
                            RefreshGroupTotals(CDbl(node.Tag(0)))
                        End If

                    Else

                        If GetTaxonomyValue(CStr(node.Tag(0))) <> "" Then
                            RecalculateTaxonomyTotals(CStr(node.Tag(0)))
                        Else
                            RefreshGroupTotals(CDbl(node.Tag(0)))
                        End If

                    End If

                    ' This runs for every row, as in the offset block below.
                    SyncNodeRows(node)

                Next oRow

            End If

            ' Mirrors the block above for the offset reference, but writes column 3 and counts
            ' only Type_Kind Current rows.
            If AppSettings.ExportData.Tables("COMT_CellType").Select("Cell_No='" & BuildOffsetCellReference1(cell) & "'").Length > 0 Then
                Dim offsetRowsAdded As Boolean = False

                For Each oRowA As DataRow In AppSettings.ExportData.Tables("COMT_CellType").Select("Cell_No='" & BuildOffsetCellReference1(cell) & "'")

                    Dim yFullPath As String = CStr(oRowA("Parent_Path"))
                    Dim node As TreeGridNode

                    Try
                        AppSettings.ExportData.Tables("COMT_CellType").Rows.Remove(oRowA)
                    Catch ex As Exception

                    End Try

                    AppSettings.ExportData.Tables("COMT_CellType").AcceptChanges()

                    node = FindNodeByPath(yFullPath)

                    node.Cells(3).Value = Format(AppSettings.ExportData.Tables("COMT_CellType").Compute("Max(Column_Name)", "Parent_Path='" & SessionState.ToText(yFullPath) & "' AND Type_Kind=" & AppSettings.Current))

                    ' When the last Current row is gone, both the column 4 marker and column 3 are
                    ' blanked.
                    If Val(node.Cells(4).Value) = 1 And AppSettings.ExportData.Tables("COMT_CellType").Select("Parent_Path='" & SessionState.ToText(yFullPath) & "' AND Type_Kind=" & AppSettings.Current).Length = 0 Then
                        node.Cells(4).Value = ""
                        node.Cells(3).Value = ""
                    End If

                    If Not offsetRowsAdded Then
                        _sourceTable.Rows.Add(New Object() {BuildOffsetCellReference1(cell), "", "", "", AppSettings.Original})
                        _sourceTable.Rows.Add(New Object() {BuildOffsetCellReference1(cell), "", "", "", AppSettings.Current})
                        offsetRowsAdded = True
                    End If

                    For Each dr As DataRow In dt_SaveData.Select("Cell_No='" & BuildOffsetCellReference1(cell) & "'")
                        dr.Delete()
                    Next dr

                    dt_SaveData.AcceptChanges()

                    If Trim(CStr(node.Tag(3))).Contains("4") Then

                        UpdateNodeTotals(node.Parent)

                        If GetTaxonomyValue(CStr(node.Tag(0))) <> "" Then
                            RecalculateTaxonomyTotals(CStr(node.Tag(0)))
                        Else
                            RefreshGroupTotals(CDbl(node.Tag(0)))
                        End If

                    Else

                        If GetTaxonomyValue(CStr(node.Tag(0))) <> "" Then
                            RecalculateTaxonomyTotals(CStr(node.Tag(0)))
                        Else
                            RefreshGroupTotals(CDbl(node.Tag(0)))
                        End If

                    End If

                    SyncNodeRows(node)

                Next oRowA

            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Message")
        End Try
    End Sub

    ''' <summary>
    ''' Inserts one NodeLock row from _selectedCode, _linkedCellReference and _pendingDescription,
    ''' doubling single quotes so each value stays one SQL literal.
    ''' </summary>
    Private Sub SaveToServer()
        Try
            Dim server As RemoteClass.RemoteServer = _remoteServer
            ' The call's result goes through CInt, and any count above zero counts as success.
            ' ReloadTaxonomy2 then runs before the confirmation message.
            If CInt(server.ExecuteNonQueryNew(AppSettings.Connection, "Insert Into NodeLock (Company_Code,Module_Code,Node_ID) values('" & Replace(_selectedCode, "'", "''") & "','" & Replace(_linkedCellReference, "'", "''") & "','" & Replace(_pendingDescription, "'", "''") & "')", AppSettings.ConnectionStatus, Nothing)) > 0 Then
                ReloadTaxonomy2()
                MessageBox.Show("Saved successfully.", "Message")
            Else
                ' AppSettings.ConnectionStatus is shown as the message. Exceptions show their own
                ' message.
                MessageBox.Show(AppSettings.ConnectionStatus, "Message")
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Message")
        End Try
    End Sub

End Class
