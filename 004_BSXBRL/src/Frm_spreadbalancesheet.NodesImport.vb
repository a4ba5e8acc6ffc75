' Lays out a tree of nodes as merged, multi-row column headers on the active Excel sheet, pushes
' element IDs to a remote filing-indicator table, and checks two worksheet codes against the
' archived balance sheet. Getnodes walks the tree recursively, using CountLeafNodes to learn how
' many columns each branch spans, and fills RowHeaders and _cellValues along the way.
' ImportRemoteData works through _remoteServer, and ValidateWorksheet works only on ExcelObj and
' ArchiveData.
Imports WebControlCS
Imports Newtonsoft.Json
Imports RemoteClass
Imports System.Data.OleDb

Partial Public Class Frm_spreadbalancesheet
    Inherits Form

    ''' <summary>
    ''' Places each child of nd at row rw + 7, then recurses so grandchildren land 7 rows lower
    ''' again; with rw = 0, children go to row 7 and theirs to row 14. Any exception ends the loop
    ''' for the remaining siblings without notice.
    ''' </summary>
    Public Sub Getnodes(ByVal nd As AdvancedDataGridView.TreeGridNode, ByVal rw As Integer, Col As Integer)
        Dim xxx As Integer = -1
        Try

            Dim cnt1 As Integer = 0

            For Each lrno As AdvancedDataGridView.TreeGridNode In nd.Nodes

                ' The first child starts at Col; each later child starts one past the last column
                ' merged for its previous sibling, so a sibling with three leaves (xxx = 2) moves
                ' the next one to Col + 3.
                If xxx = -1 Then

                    Col = Col + cnt1
                Else
                    Col = Col + xxx + 1
                End If

                Dim xh = 2


                If UseMemberFilter = True Then
                    ' Keeps the default when no row matches the node's ID.
                    Dim xmatch() As DataRow = _dataSet.Tables(tno).Select(xbrlxml.DataSetIDColumn & "='" & SessionState.ToText(lrno.Cells(0).Value) & "'")
                    If xmatch.Length > 0 Then
                        xh = CInt(Val(CStr(xmatch(0)(xbrlxml.isEnableColumn))))
                    End If
                End If

                If lrno.HasChildren = False Then
                    ' A second leaf landing on the same column replaces the earlier header.
                    RowHeaders(Val(Col)) = lrno.Cells(9).Value
                End If
                ' _cellValues is keyed by cell address and gets an entry only when ReportMode is
                ' 6.1, taking the first item of cell 12 in layouts 1 and 2 and the node text in
                ' layouts 0 and -1.
                If LayoutMode = 1 And ReportMode = 6.1 Then


                    _cellValues.Add(ColumnLetter(Col) & CStr(rw + 7), lrno.Cells(12).Value(0))

                ElseIf LayoutMode = 0 And ReportMode = 6.1 Then

                    _cellValues.Add(ColumnLetter(Col) & CStr(rw + 7), lrno.Text)

                ElseIf LayoutMode = -1 And ReportMode = 6.1 Then

                    _cellValues.Add(ColumnLetter(Col) & CStr(rw + 7), lrno.Text)

                ElseIf LayoutMode = 2 And ReportMode = 6.1 Then

                    _cellValues.Add(ColumnLetter(Col) & CStr(rw + 7), lrno.Cells(12).Value(0))
                End If

                ' The sheet always shows cell 6 of the node, whatever _cellValues holds.
                ExcelObj.ActiveSheet.Range(ColumnLetter(Col) & CStr(rw + 7)).Value = lrno.Cells(6).Value
                If UseMemberFilter = True Then
                    ' isEnable values 3 and 4 give italics; any other value, including the default
                    ' 2, gives bold.
                    If xh = 3 Or xh = 4 Then
                        ExcelObj.ActiveSheet.Range(ColumnLetter(Col) & CStr(rw + 7)).Font.FontStyle = "Italic"
                    Else
                        ExcelObj.ActiveSheet.Range(ColumnLetter(Col) & CStr(rw + 7)).Font.FontStyle = "Bold"
                    End If
                End If

                _currentKey2 = Trim(ColumnLetter(Col))
                _codeText = CStr(Col)


                ' Recursing first draws the children starting under this node's column before its
                ' span is measured.
                Getnodes(lrno, rw + 7, Col)
                _childCount = -1

                ' A leaf returns -1, clamped to 0 so the merge covers only its own column; the
                ' same value sets the next sibling's offset. Merge and styling errors are ignored.
                xxx = CountLeafNodes(lrno)
                Try
                    If xxx < 0 Then
                        xxx = 0
                    End If
                    ExcelObj.ActiveSheet.Range(ColumnLetter(Col) & CStr(rw + 7), ColumnLetter(Col + xxx) & CStr(rw + 7)).Merge()
                    FormatRangeStyles(ExcelObj.ActiveSheet.Range(ColumnLetter(Col) & CStr(rw + 7), ColumnLetter(Col + xxx) & CStr(rw + 7)))
                Catch ex As Exception

                End Try

            Next

        Catch ex As Exception

        End Try

    End Sub


    Private Function CountLeafNodes(ByVal nd As AdvancedDataGridView.TreeGridNode) As Integer
        Dim xmlvl As Integer = 0

        For Each lrno As AdvancedDataGridView.TreeGridNode In nd.Nodes

            If lrno.HasChildren = True Then
                ' A branch child adds its own count plus one, which equals the leaves beneath it;
                ' a leaf child adds one.
                xmlvl = xmlvl + CountLeafNodes(lrno) + 1
            Else
                xmlvl = xmlvl + 1
            End If
            Dim kk = CountLeafNodes(lrno)
        Next
        ' One less than the leaves under the node, at any depth: a node with no children
        ' returns -1, a node with two leaf children returns 1.
        xmlvl = xmlvl - 1
        Return xmlvl

    End Function

    ''' <summary>
    ''' For rows 0 through xtratabs of the fetched structure, maps the question ID through
    ''' GetTableColumn and handles every row carrying the mapped ID. dt needs more than xtratabs
    ''' rows, or the indexing throws uncaught.
    ''' </summary>
    Private Sub ImportRemoteData()
        Dim dataByte() As Byte
        dataByte = _remoteServer.GetDataTableNew(Connection, "select ElementId,QuestionId,ElementColumnID,ContextPeriodType from " & xtableprefix & "BSXBRLDataStructure", ConnectionStatus)
        Dim dt As DataTable
        Dim aa As Integer = 0
        dt = DataSetCodec.DecompressDataTable(dataByte, aa)
        Dim tcnt As Integer = 0

        For tcnt = 0 To xtratabs
            Dim tmpq As String = "" & GetTableColumn(dt.Rows(tcnt)("QuestionId"))

            Dim KSno As Decimal = 0

            _remoteServer.InitialiseConn(Connection, lLiveDb, "", vendorid)
            If dt.Select("questionid='" & tmpq & "'").Length > 0 Then
                Dim xresult() As DataRow = dt.Select("questionid='" & tmpq & "'")
                For ic = 0 To xresult.Length - 1

                    KSno = CDec(xresult(ic)("ElementId"))

                    ' The UPDATE has no WHERE clause, so each statement writes this ElementId to
                    ' isEnable on every row of the table.
                    Dim sqry = "UPDATE " & xtableprefix & "BSXBRLFilingIndicators set isEnable = " & KSno


                    If _remoteServer.ExecuteNonQueryNew(Connection, sqry, ConnectionStatus) = 1 Then
                    End If
                Next
            End If

        Next

    End Sub

    ''' <summary>
    ''' Returns True only when every non-empty cell among D12 and D13 matches some Code in the
    ''' archived BalanceSheet table; matches turn white and misses turn blue.
    ''' </summary>
    Private Function ValidateWorksheet() As Boolean

        Try
            ValidateWorksheet = True

            Dim account_list As ArrayList = New ArrayList
            Dim cdt As DataTable = ArchiveData.Tables("BalanceSheet")
            Dim tcounter As Integer
            Dim drow As DataRow
            ' With no rows in BalanceSheet, no cell is compared and the result stays True.
            For tcounter = 12 To 13

                For Each drow In cdt.Rows
                    ' An empty cell leaves the result unchanged and is never flagged. A DBNull
                    ' Code fails in CStr, and the Catch returns False.
                    If Trim(CStr(ExcelObj.ActiveSheet.Range("D" & tcounter).Value)) <> "" Then
                        If Trim(CStr(ExcelObj.ActiveSheet.Range("D" & tcounter).Value)) = Trim(CStr(drow("Code"))) Then
                            ExcelObj.ActiveSheet.Range("D" & tcounter).Interior.Color = RGB(255, 255, 255)
                            ValidateWorksheet = True
                            Exit For
                        End If
                        ' Reached for each non-matching row, so the flag reads False until a later
                        ' row matches.
                        ValidateWorksheet = False
                    End If
                Next

                ' The flag carries across cells: if D12 misses and D13 matches, D13 resets it to
                ' True, but D12 is already listed, so the result is still False.
                If ValidateWorksheet = False And Trim(CStr(ExcelObj.ActiveSheet.Range("D" & tcounter).Value)) <> "" Then
                    Dim addedIndex As Integer = account_list.Add("D" & tcounter)
                End If
            Next

            If account_list.Count > 0 Then
                For i = 0 To account_list.Count - 1
                    ExcelObj.ActiveSheet.Range(account_list(i)).Interior.Color = RGB(0, 92, 230)
                Next
                ValidateWorksheet = False
            End If
        Catch ex As Exception
            ValidateWorksheet = False
        End Try

    End Function


End Class
