' Builds the taxonomy tree grid from the presentation table, visiting its rows in "order"
' sequence. For each row it adds a top-level node, appends a matching row to dt_taxonomy, picks an
' icon from the item type, and hands the node to LoadTagNodes. Any text gathered in the shared
' _keyBuilder is appended to g_WriteToFile. FillTree runs the trial tree first and loads the
' taxonomy tree only when the grid is still empty. NodeHasChildren checks a node's label against
' the prelab table.
Imports System.Text
Imports System.IO

Partial Public Class frm_TagTrial
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' BuildTables runs first so dt_taxonomy exists before rows are added. The grid and both
    ''' hashtables are cleared so a refill keeps no old nodes or paths.
    ''' </summary>
    Public Sub FillTaxonomyTree()

        Call BuildTables()
        tgv_Taxonomy.Nodes.Clear()

        _nodeIndexPaths = New Hashtable
        ht_TaxonomyNodePath = New Hashtable
        'fill taxonomy details

        _isLinking = False

        ' The empty filter selects every row, and sorting by "order" adds nodes in presentation
        ' sequence.
        For Each DR As DataRow In mdl_ds.Tables(cnst_tbl_pre).Select("", "order")
            ' Each row has its own Try, so an error skips only that row and the loop goes on.
            Try
                ' _keyBuilder is renewed for each row, so only text gathered for this row is
                ' written below.
                _keyBuilder = New StringBuilder()
                Dim ND As AdvancedDataGridView.TreeGridNode = tgv_Taxonomy.Nodes.Add("")

                Dim parentNode As AdvancedDataGridView.TreeGridNode = tgv_Taxonomy.Nodes(0)
                Dim NodeX As New TreeNode
                ' _nodeCounter is not reset in this method, so RowNo keeps counting across
                ' repeated fills.
                _nodeCounter += 1

                Dim rowtmp As DataRowCollection = Me.dt_taxonomy.Rows
                Dim Row As DataRow = dt_taxonomy.NewRow
                Row.Item("RowNo") = _nodeCounter
                ' Id and Documentation both take the element id with its ref removed, while
                ' OrginalId keeps the raw value.
                Row.Item("Id") = Common.RemoveRefFromElementId(DR("ID"))
                Row.Item("OrginalId") = DR("ID")
                Row.Item("Order") = 0
                Row.Item("Documentation") = Common.RemoveRefFromElementId(DR("ID"))
                Row.Item("Sort") = DR("order")
                Row.Item("Type") = ""
                Row.Item("CalenType") = ""
                Row.Item("BalanceType") = ""
                Row.Item("DebitCreditType") = ""
                Row.Item("PeriodType") = ""
                Row.Item("dosciValue") = ""
                rowtmp.Add(Row)

                parentNode.DefaultCellStyle = New DataGridViewCellStyle

                ND.Cells("Name").Value = removeBSPrefix(Trim(DR("LABEL")))

                'Type
                If removeBSPrefixForItemTypeCompare(LCase(Trim(DR("ITEMTYPE"))), "monetaryItemType") Then
                    ' Monetary and decimal item types share image 5, string items get 6, and any
                    ' other type gets 2.
                    NodeX.ImageIndex = 5
                ElseIf removeBSPrefixForItemTypeCompare(LCase(Trim(DR("ITEMTYPE"))), "decimalItemType") Then
                    NodeX.ImageIndex = 5

                ElseIf removeBSPrefixForItemTypeCompare(LCase(Trim(DR("ITEMTYPE"))), "stringItemType") Then
                    NodeX.ImageIndex = 6
                Else
                    NodeX.ImageIndex = 2
                End If

                'Label
                Try
                    ' A failure here is ignored, so the row is still loaded.
                    parentNode.Cells("TaxonomyId").Value = removeBSPrefix(DR("ID"))
                Catch ex As Exception
                End Try

                ND.ImageIndex = NodeX.ImageIndex
                ' The combo text picks LoadTagNodes' last argument: 3 for the accounting-required
                ' entry, 4 for the all-required entry, 5 otherwise.
                If SimilarTexts(WebCombo1.Text, cnst_Cmb_LoadBSAccounting_Required) Then
                    Call LoadTagNodes(DR, ND, mdl_ds.Tables(cnst_tbl_pre), cnst_tbl_Header_Account_Standards, 3)

                ElseIf SimilarTexts(WebCombo1.Text, cnst_Cmb_LoadBSAll_Required) Then
                    Call LoadTagNodes(DR, ND, mdl_ds.Tables(cnst_tbl_pre), cnst_tbl_Header_Account_Standards, 4)

                Else
                    'by default all
                    Call LoadTagNodes(DR, ND, mdl_ds.Tables(cnst_tbl_pre), cnst_tbl_Header_Account_Standards, 5)

                End If

                If _keyBuilder.ToString() <> "" Then
                    ' The writer opens in append mode for each row and is closed right after, so
                    ' earlier output is kept.
                    Dim DebugFile1 As New System.IO.StreamWriter(g_WriteToFile, True)
                    DebugFile1.Write(CStr(_keyBuilder.ToString()))
                    DebugFile1.Flush()
                    DebugFile1.Close()
                End If


            Catch ex As Exception
            End Try
        Next

        ' Balances are recalculated once, after all rows are loaded.
        Call RecalculateBalances()

        _isLinking = False

        Dim status As Boolean = tgv_Taxonomy.Nodes(0).Expand()
    End Sub
    Public Sub FillTree()

        Call ShowConsoleWin(Logfilepath, General.enmBlinkColor.White)

        Call FillTrialTree()

        If Me.tgv_Taxonomy.Rows.Count = 0 Then

            Call ShowConsoleWin(Logfilepath, General.enmBlinkColor.Blue)
            Call LoadTaxonomyTree()

        End If

        Call ShowConsoleWin(Logfilepath, General.enmBlinkColor.White)

        Call SplitSelectedEntries()

    End Sub
    ''' <summary>
    ''' Returns True when the prelab table has a row whose plabel_label equals the node's first
    ''' cell. Any exception returns False.
    ''' </summary>
    Private Function NodeHasChildren(ByVal argnode As AdvancedDataGridView.TreeGridNode) As Boolean

        Try

            Dim drNodeExpand As DataTable
            drNodeExpand = mdl_ds.Tables(cnst_tbl_prelab)

            ' Single quotes are doubled for the filter expression, so Cash 'net' is matched as
            ' Cash ''net''.
            If drNodeExpand.Select("plabel_label = '" & Replace(CStr(argnode.Cells(0).Value), "'", "''") & "'").Length > 0 Then
                Return True
            End If

        Catch ex As Exception
        End Try

        Return False

    End Function

End Class
