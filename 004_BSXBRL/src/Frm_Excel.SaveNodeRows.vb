' Turns a node of the taxonomy tree grid into one or more rows of dt_SaveData and then refreshes
' totals. SaveNodeRows takes either an explicit code through one of three optional strings or a
' selected cell f. It writes the matching row kinds (Header, HeaderRowcode, HeaderAccountcode),
' puts the code into the node's third cell, and then recalculates totals either by taxonomy or by
' group. ShouldTagNode decides whether a node may be tagged, using its type text in cell 14, the
' current taxonomy row index and cell 12, and resets the shared _isTagged flag as it goes.
Imports unvell.ReoGrid
Imports unvell.ReoGrid.DataFormat
Imports unvell.ReoGrid.Borders
Imports unvell.ReoGrid.IO
Imports unvell.ReoGrid.Interaction

Imports System.Data.SqlClient
Imports System.Security.Cryptography.X509Certificates
Imports Web.Ziper
Imports Ionic.Zip
Imports CefSharp
Imports CefSharp.WinForms
Imports Newtonsoft.Json
Imports Brasatia.CGST.DALC
Imports Brasatia.CGST.ENTITY
Imports DevExpress.XtraSpreadsheet.Commands
Imports DevExpress.XtraRichEdit.Model
Imports DevExpress.XtraSpreadsheet.Model

Partial Public Class Frm_Excel
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The optional codes are checked in the order g, i, o, so a non-empty g wins even if the
    ''' others are set. Only when all three are empty is f used, and if f is also Nothing the method
    ''' does nothing. Any exception is logged and rethrown, so rows already added to dt_SaveData
    ''' before the failure stay there.
    ''' </summary>
    Private Sub SaveNodeRows(ByVal e As AdvancedDataGridView.TreeGridNode, ByVal f As Object, Optional ByVal g As String = "", Optional ByVal i As String = "", Optional ByVal o As String = "")
        Try
            If g <> "" Then
                Dim k As DataRow = dt_SaveData.NewRow
                k("sheet_code") = g
                ' Cell 2 is overwritten with the given code here, whereas the cell-based branch
                ' adds to its existing numeric value instead.
                e.Cells(2).Value = k("sheet_code")
                k("sheet_id") = e.Cells("StatementnameID").Value
                k("DataENT") = enumEnterType.Header
                k("CM") = ""
                k("column_match") = ""
                dt_SaveData.Rows.Add(k)
                ' Abstract elements first update the parent node's totals. After that both paths
                ' make the same choice: a non-empty taxonomy value for StatementnameID selects
                ' RecalculateTaxonomyTotals, and otherwise the Statementname cell goes through
                ' CDbl, which throws when that cell is not numeric.
                If CStr(e.Cells("XBRLElementname").Value).Contains("[Abstract]") Then
                    UpdateNodeTotals(e.Parent)
                    If GetTaxonomyValue(CStr(e.Cells("StatementnameID").Value)) <> "" Then
                        RecalculateTaxonomyTotals(CStr(e.Cells("StatementnameID").Value))
                    Else
                        RefreshGroupTotals(CDbl(e.Cells("Statementname").Value))
                    End If
                Else
                    If GetTaxonomyValue(CStr(e.Cells("StatementnameID").Value)) <> "" Then
                        RecalculateTaxonomyTotals(CStr(e.Cells("StatementnameID").Value))
                    Else
                        RefreshGroupTotals(CDbl(e.Cells("Statementname").Value))
                    End If
                End If
                ' SyncNodeRows runs only in the three explicit-code branches; the cell-based
                ' branch ends after the totals step without it.
                SyncNodeRows(e)
            ElseIf i <> "" Then
                Dim k As DataRow = dt_SaveData.NewRow
                k("sheet_code") = i
                e.Cells(2).Value = k("sheet_code")
                k("sheet_id") = e.Cells("StatementnameID").Value
                k("DataENT") = enumEnterType.HeaderRowcode
                k("CM") = ""
                k("column_match") = ""
                dt_SaveData.Rows.Add(k)
                If CStr(e.Cells("XBRLElementname").Value).Contains("[Abstract]") Then
                    UpdateNodeTotals(e.Parent)
                    If GetTaxonomyValue(CStr(e.Cells("StatementnameID").Value)) <> "" Then
                        RecalculateTaxonomyTotals(CStr(e.Cells("StatementnameID").Value))
                    Else
                        RefreshGroupTotals(CDbl(e.Cells("Statementname").Value))
                    End If
                Else
                    If GetTaxonomyValue(CStr(e.Cells("StatementnameID").Value)) <> "" Then
                        RecalculateTaxonomyTotals(CStr(e.Cells("StatementnameID").Value))
                    Else
                        RefreshGroupTotals(CDbl(e.Cells("Statementname").Value))
                    End If
                End If
                SyncNodeRows(e)
            ElseIf o <> "" Then
                Dim k As DataRow = dt_SaveData.NewRow
                k("sheet_code") = o
                e.Cells(2).Value = k("sheet_code")
                k("sheet_id") = e.Cells("StatementnameID").Value
                k("DataENT") = enumEnterType.HeaderAccountcode
                k("CM") = ""
                k("column_match") = ""
                dt_SaveData.Rows.Add(k)
                If CStr(e.Cells("XBRLElementname").Value).Contains("[Abstract]") Then
                    UpdateNodeTotals(e.Parent)
                    If GetTaxonomyValue(CStr(e.Cells("StatementnameID").Value)) <> "" Then
                        RecalculateTaxonomyTotals(CStr(e.Cells("StatementnameID").Value))
                    Else
                        RefreshGroupTotals(CDbl(e.Cells("Statementname").Value))
                    End If
                Else
                    If GetTaxonomyValue(CStr(e.Cells("StatementnameID").Value)) <> "" Then
                        RecalculateTaxonomyTotals(CStr(e.Cells("StatementnameID").Value))
                    Else
                        RefreshGroupTotals(CDbl(e.Cells("Statementname").Value))
                    End If
                End If
                SyncNodeRows(e)
            Else
                If f IsNot Nothing Then
                    ' The first two entries of this list fill column_match and COMMON_DIM on every
                    ' row built below, so it needs at least two items or the indexing throws.
                    Dim k As List(Of String) = GetLabelHierarchy()
                    Dim l As DataRow = dt_SaveData.NewRow
                    ' The cell text is forced to an integer with CInt; non-numeric text raises an
                    ' error that ends up in the Catch block.
                    l("sheet_code") = CInt(GetCellText(f, CStr(e.Cells("StatementnameID").Value)))
                    ' Cell 2 accumulates: its current numeric value plus fcLenString of the new
                    ' code. For example, if cell 2 holds 10 and fcLenString returns 3, the cell
                    ' becomes 13; the two optional rows below add to it in the same way.
                    e.Cells(2).Value = CInt(clsGlobalFuncs.fcGetNumeric(e.Cells(2).Value)) + clsGlobalFuncs.fcLenString(l("sheet_code"))
                    l("sheet_id") = e.Cells("StatementnameID").Value
                    l("DataENT") = enumEnterType.Header
                    ' The cell reference stored in CM is passed to FormatCell with 0 right
                    ' afterwards, and the same pairing is repeated for the left and right
                    ' references.
                    l("CM") = BuildCellReference(f)
                    FormatCell(CStr(l("CM")), 0)
                    l("column_match") = k(0)
                    l("COMMON_DIM") = k(1)
                    dt_SaveData.Rows.Add(l)


                    ' When auto tagging is off, a second row of kind HeaderRowcode is taken from
                    ' the cell to the left of f, so one call can add up to three rows.
                    If Not chk_AutoTag.Checked Then
                        l = dt_SaveData.NewRow
                        l("sheet_code") = CInt(GetLeftCellText(f, CStr(e.Cells("StatementnameID").Value)))
                        e.Cells(2).Value = CInt(clsGlobalFuncs.fcGetNumeric(e.Cells(2).Value)) + clsGlobalFuncs.fcLenString(l("sheet_code"))
                        l("sheet_id") = e.Cells("StatementnameID").Value
                        l("DataENT") = enumEnterType.HeaderRowcode
                        l("CM") = BuildOffsetCellReference1(f)
                        FormatCell(CStr(l("CM")), 0)
                        l("column_match") = k(0)
                        l("COMMON_DIM") = k(1)
                        dt_SaveData.Rows.Add(l)
                    End If
                    ' A third row of kind HeaderAccountcode, read from the cell to the right, is
                    ' added only when SETTING_12 equals 2, independent of the auto-tag check box.
                    If SETTING_12 = 2 Then
                        l = dt_SaveData.NewRow
                        l("sheet_code") = CInt(GetRightCellText(f, CStr(e.Cells("StatementnameID").Value)))
                        e.Cells(2).Value = CInt(clsGlobalFuncs.fcGetNumeric(e.Cells(2).Value)) + clsGlobalFuncs.fcLenString(l("sheet_code"))
                        l("sheet_id") = e.Cells("StatementnameID").Value
                        l("DataENT") = enumEnterType.HeaderAccountcode
                        l("CM") = BuildOffsetCellReference2(f)
                        FormatCell(CStr(l("CM")), 0)
                        l("column_match") = k(0)
                        l("COMMON_DIM") = k(1)
                        dt_SaveData.Rows.Add(l)
                    End If
                    ' Same totals refresh as in the explicit-code branches, run once after all
                    ' rows for this cell have been added.
                    If CStr(e.Cells("XBRLElementname").Value).Contains("[Abstract]") Then
                        UpdateNodeTotals(e.Parent)
                        If GetTaxonomyValue(CStr(e.Cells("StatementnameID").Value)) <> "" Then
                            RecalculateTaxonomyTotals(CStr(e.Cells("StatementnameID").Value))
                        Else
                            RefreshGroupTotals(CDbl(e.Cells("Statementname").Value))
                        End If
                    Else
                        If GetTaxonomyValue(CStr(e.Cells("StatementnameID").Value)) <> "" Then
                            RecalculateTaxonomyTotals(CStr(e.Cells("StatementnameID").Value))
                        Else
                            RefreshGroupTotals(CDbl(e.Cells("Statementname").Value))
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            ' Errors are logged and then passed on to the caller.
            clsGlobalFuncs.fcExceptionLogs(clsGlobalFuncs.fcHIENCOMMA("Tạo dữ liệu dòng", clsGlobalFuncs.fcExceptionToString(ex)))
            ' Throw without an argument keeps the original stack trace for the caller.
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Returns True unless the type text in cell 14 matches one of the excluded labels. A non-empty
    ''' value in cell 12 overrides that exclusion when the taxonomy grid's current row index is 0 to
    ''' 3.
    ''' </summary>
    Private Function ShouldTagNode(ByVal e As AdvancedDataGridView.TreeGridNode) As Boolean
        Try
            ' _isTagged is reset to False on every path shown, and the result starts as True.
            _isTagged = False
            ShouldTagNode = True
            ' The same cell value is read five times; the first four tests use case-sensitive
            ' String.Contains, while the "Ngày tháng năm" label goes through fcContainString.
            If clsGlobalFuncs.fcToStr(clsGlobalFuncs.fcGetNumeric(e.Cells(14).Value)).Contains("Văn bản") OrElse
                clsGlobalFuncs.fcToStr(clsGlobalFuncs.fcGetNumeric(e.Cells(14).Value)).Contains("Phần trăm") OrElse
                clsGlobalFuncs.fcToStr(clsGlobalFuncs.fcGetNumeric(e.Cells(14).Value)).Contains("Có/Không") OrElse
                clsGlobalFuncs.fcToStr(clsGlobalFuncs.fcGetNumeric(e.Cells(14).Value)).Contains("Thuyết minh") OrElse
                clsGlobalFuncs.fcContainString(clsGlobalFuncs.fcToStr(clsGlobalFuncs.fcGetNumeric(e.Cells(14).Value)), "Ngày tháng năm") Then
                ShouldTagNode = False
                _isTagged = False
            End If


            ' Each index check returns True straight away when cell 12 is not empty, even if the
            ' exclusion above set the result to False; if cell 12 is empty, the exclusion's result
            ' stands. For example, a node whose cell 14 holds "Văn bản" but whose cell 12 has a
            ' value returns True when the current row index is 1.
            If tgv_Taxonomy.CurrentRow.Index = 1 Then
                If clsGlobalFuncs.fcGetNumeric(e.Cells(12).Value) <> "" Then
                    ShouldTagNode = True
                    Exit Function
                End If
            End If

            If tgv_Taxonomy.CurrentRow.Index = 0 Then
                If clsGlobalFuncs.fcGetNumeric(e.Cells(12).Value) <> "" Then
                    ShouldTagNode = True
                    Exit Function
                End If
            End If
            If tgv_Taxonomy.CurrentRow.Index = 2 Then
                If clsGlobalFuncs.fcGetNumeric(e.Cells(12).Value) <> "" Then
                    ShouldTagNode = True
                    Exit Function
                End If
            End If
            ' Because index 0 already exits above whenever cell 12 is non-empty, this block only
            ' changes the result for index 3.
            If tgv_Taxonomy.CurrentRow.Index = 0 OrElse tgv_Taxonomy.CurrentRow.Index = 3 Then
                If clsGlobalFuncs.fcGetNumeric(e.Cells(12).Value) <> "" Then
                    ShouldTagNode = True
                End If
            End If
        Catch ex As Exception
            ' Any error, including CurrentRow being Nothing when no row is selected, makes the
            ' node untaggable instead of reaching the caller.
            ShouldTagNode = False
            _isTagged = False
        End Try

    End Function

End Class
