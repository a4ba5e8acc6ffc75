' Reconciles a tagged tree-grid node by working out two sums, one for each currency setting held
' in clsGeneral (gsubCurr and grsubCurr), from the concept code in the node's third cell. For
' default codes the sums come from the FetchRemote helpers. Other codes are summed from weighted
' schema member rows, with values looked up in ModelDataSet for the entry selected in cmb_Name.
' Nodes marked as totals first go to the negative or plus handler. The sums then decide which pair
' of sumprev tree routines refreshes the node.
Imports BSXBRL.clsMapping
Imports WebControl
Imports AdvancedDataGridView

Partial Public Class frm_cstmTagging
    Inherits System.Windows.Forms.Form

    Private Sub ReconcileTaggedNodes(sourceNode As TreeGridNode, targetNode As TreeGridNode)
        Dim d_sum As Double = 0
        Dim dr_sum As Double = 0

        Dim d_b_sum As Double = Val(targetNode.Cells(1).Value.ToString())
        Dim dr_b_sum As Double = Val(targetNode.Cells(1).Value.ToString())

        ' Cells(2) holds the concept code. Each Default code maps to one FetchRemote helper,
        ' called once with gsubCurr and once with grsubCurr.
        If targetNode.Cells(2).Value.ToString() = "Default:DI" Then
            d_sum = FetchRemoteAmount(clsGeneral.gsubCurr)
            dr_sum = FetchRemoteAmount(clsGeneral.grsubCurr)
        ElseIf targetNode.Cells(2).Value.ToString() = "Default:DO" Then
            d_sum = FetchRemoteCount(clsGeneral.gsubCurr)
            dr_sum = FetchRemoteCount(clsGeneral.grsubCurr)
        ElseIf targetNode.Cells(2).Value.ToString() = "Default:DII" Then
            d_sum = FetchRemoteTotal(clsGeneral.gsubCurr)
            dr_sum = FetchRemoteTotal(clsGeneral.grsubCurr)
        ElseIf targetNode.Cells(2).Value.ToString() = "Default:DRU" Then
            d_sum = FetchRemoteRate(clsGeneral.gsubCurr)
            dr_sum = FetchRemoteRate(clsGeneral.grsubCurr)
        ElseIf targetNode.Cells(2).Value.ToString() = "Default:DRI" Then
            d_sum = FetchRemoteBalance(clsGeneral.gsubCurr)
            dr_sum = FetchRemoteBalance(clsGeneral.grsubCurr)
        ElseIf targetNode.Cells(2).Value.ToString() = "TOTALOPEXPENUSBIND" Then
            ' For this concept the weights act with the opposite sign to the general branch:
            ' weight 1 subtracts and -1 adds. Members of 100 (weight 1) and 30 (weight -1)
            ' therefore give -70.
            Dim objdata_rows As DataRow() = ModelDataSet.Tables(enmValues.schema_dti_mem).Select(enmSchemaFields.concept_name & " = 'Totalopexpenusbind'")

            For counter As Integer = 0 To objdata_rows.Length - 1
                Dim data_row As Data.DataRow = objdata_rows(counter)
                Try
                    If data_row(enmSchemaFields.weight) = "1" Then
                        ' Takes the first maindatabase row whose DISP_CODE is the selected
                        ' cmb_Name code and whose CONS_NAME is the member name in column 1, and
                        ' reads its third column. If no row matches, indexing (0) throws and the
                        ' catch leaves the sum unchanged.
                        d_sum -= ModelDataSet.Tables(enmValues.maindatabase).Select("DISP_CODE='" & cmb_Name.ItemData1 & "' and CONS_NAME='" & data_row(1) & "'")(0)(2)
                    ElseIf data_row(enmSchemaFields.weight) = "-1" Then
                        d_sum += ModelDataSet.Tables(enmValues.maindatabase).Select("DISP_CODE='" & cmb_Name.ItemData1 & "' and CONS_NAME='" & data_row(1) & "'")(0)(2)
                    End If
                    d_sum += 0
                Catch ex As Exception
                    d_sum += 0
                End Try
                ' dr_sum repeats the same lookup inside its own Try, so an exception here does not
                ' undo what was already added to d_sum.
                Try
                    If data_row(enmSchemaFields.weight) = "1" Then
                        dr_sum -= ModelDataSet.Tables(enmValues.maindatabase).Select("DISP_CODE='" & cmb_Name.ItemData1 & "' and CONS_NAME='" & data_row(1) & "'")(0)(2)
                    ElseIf data_row(enmSchemaFields.weight) = "-1" Then
                        dr_sum += ModelDataSet.Tables(enmValues.maindatabase).Select("DISP_CODE='" & cmb_Name.ItemData1 & "' and CONS_NAME='" & data_row(1) & "'")(0)(2)
                    End If
                Catch ex As Exception
                    dr_sum += 0
                End Try
            Next
        Else
            ' Any other code selects the member rows whose concept name equals the cell value.
            ' Here weight 1 adds and -1 subtracts, so members of 100 (weight 1) and 30 (weight -1)
            ' give 70. Rows with any other weight add nothing.
            Dim objdata_rows_main As DataRow() = ModelDataSet.Tables(enmValues.schema_dti_mem).Select(enmSchemaFields.concept_name & " = '" & targetNode.Cells(2).Value & "'")
            For Each data_row_main As DataRow In objdata_rows_main
                Try
                    If data_row_main(enmSchemaFields.weight) = "1" Then
                        d_sum += ModelDataSet.Tables(enmValues.maindatabase).Select("DISP_CODE='" & cmb_Name.ItemData1 & "' and CONS_NAME='" & data_row_main(1) & "'")(0)(2)
                    ElseIf data_row_main(enmSchemaFields.weight) = "-1" Then
                        d_sum -= ModelDataSet.Tables(enmValues.maindatabase).Select("DISP_CODE='" & cmb_Name.ItemData1 & "' and CONS_NAME='" & data_row_main(1) & "'")(0)(2)
                    End If
                    d_sum += 0
                Catch ex As Exception
                    d_sum += 0
                End Try

                Try
                    If data_row_main(enmSchemaFields.weight) = "1" Then
                        dr_sum += ModelDataSet.Tables(enmValues.maindatabase).Select("DISP_CODE='" & cmb_Name.ItemData1 & "' and CONS_NAME='" & data_row_main(1) & "'")(0)(2)
                    ElseIf data_row_main(enmSchemaFields.weight) = "-1" Then
                        dr_sum -= ModelDataSet.Tables(enmValues.maindatabase).Select("DISP_CODE='" & cmb_Name.ItemData1 & "' and CONS_NAME='" & data_row_main(1) & "'")(0)(2)
                    End If
                Catch ex As Exception
                    dr_sum += 0
                End Try
            Next

            ' This check runs only in the general branch. A node marked Total in Cells(7) goes to
            ' totalnegativeOther when d_sum is negative and Cells(9) is empty, and to
            ' PlusdtaccNode in every other case.
            If targetNode.Cells(7).Value.ToString = "Total" Then

                If d_sum < 0 And CStr(targetNode.Cells(9).Value) = "" Then
                    totalnegativeOther(CType(targetNode, TreeGridNode))
                Else
                    PlusdtaccNode(CType(targetNode, TreeGridNode), True)
                End If
            End If
        End If

        ' When neither currency setting is set and both sums are zero, the "new" variants of the
        ' previous-code and previous-currency routines run. Any other combination uses the
        ' original pair.
        If clsGeneral.gsubCurr = Nothing And clsGeneral.grsubCurr = Nothing And d_sum = 0 And dr_sum = 0 Then
            sumprevCodeTreenew(targetNode)
            sumprevCurrTreenew(targetNode)
        Else
            sumprevCodeTree(targetNode)
            sumprevCurrTree(targetNode)
        End If
    End Sub

End Class
