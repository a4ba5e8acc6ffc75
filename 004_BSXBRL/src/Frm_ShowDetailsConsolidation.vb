' Shows a breakdown of one consolidated amount from an instance DataSet. SendOption stores the
' DataSet, the chosen tree node and the period, then fills two grids in order. The detail grid
' lists branch rows for the node's concept, project and period. The adjustment grid is then built
' from those detail rows: each branch's matrix rows for the period are paired with a segment row,
' and each value's sign is set by the node's first tag.
Imports AdvancedDataGridView
Imports App

Public Class Frm_ShowDetailsConsolidation

    ''' <summary>
    ''' Period key shared by both fill methods; it is matched against DateIndex in the detail query
    ''' and EndDate in the matrix query.
    ''' </summary>
    Dim FinalPeriod As Double = 0
    Dim dsInstanceMaster As DataSet
    ''' <summary>
    ''' Node the form describes; its concept cell, ancestor chain and Tag(0) drive both grids.
    ''' </summary>
    Private treeRowZero As TreeGridNode

    Public Sub SendOption(ByVal ds As DataSet, ByVal nd As TreeGridNode, ByVal yyyy As Double)

        FinalPeriod = yyyy
        dsInstanceMaster = ds
        treeRowZero = nd

        ' The detail grid must be filled first, because fillSegmentGrid reads its branch names
        ' from dgv_Detail.
        fillDetailGrid()
        fillSegmentGrid()

        Me.StartPosition = FormStartPosition.CenterScreen
    End Sub

    ''' <summary>
    ''' Under the Thousand or Million report level the text is parsed directly. Otherwise it is
    ''' multiplied by 100000 and re-stringified before the parenthesis checks, and each result is
    ''' divided by 100000 again.
    ''' </summary>
    Private Function CDblValue(ByVal vl As String) As Double

        If AppSettings.ItemCount = enm_RptLvl.Thousand Or AppSettings.ItemCount = enm_RptLvl.Million Then
            If vl.Contains("(") Then
                If CDbl(vl) >= 0 Then
                    If CDbl(vl.Substring(vl.IndexOf("("))) >= 0 Then
                        CDblValue = CDbl(vl.Substring(1, vl.IndexOf("("))) + 0.001
                    Else
                        CDblValue = CDbl(vl.Substring(1, vl.IndexOf("(")))
                    End If
                Else
                    If CDbl(vl.Substring(vl.IndexOf("("))) >= 0 Then
                        CDblValue = CDbl(vl.Substring(1, vl.IndexOf("("))) - 0.001
                    Else
                        CDblValue = CDbl(vl.Substring(1, vl.IndexOf("(")))
                    End If
                End If
            Else
                CDblValue = CDbl(vl)
            End If
        Else
            vl = CStr(CDbl(vl) * 100000)
            If vl.Contains("(") Then
                If CDbl(vl) >= 0 Then
                    If CDbl(vl.Substring(vl.IndexOf("("))) >= 0 Then
                        CDblValue = (CDbl(vl.Substring(1, vl.IndexOf("("))) + 0.001) / (100000)
                    Else
                        CDblValue = CDbl(vl.Substring(1, vl.IndexOf("("))) / (100000)
                    End If
                Else
                    If CDbl(vl.Substring(vl.IndexOf("("))) >= 0 Then
                        CDblValue = (CDbl(vl.Substring(1, vl.IndexOf("("))) - 0.001) / (100000)
                    Else
                        CDblValue = CDbl(vl.Substring(1, vl.IndexOf("("))) / (100000)
                    End If
                End If
            Else
                CDblValue = CDbl(vl) / (100000)
            End If
        End If

    End Function

    ''' <summary>
    ''' Climbs from nd toward the root until the parent's first cell equals the namespace separator
    ''' tag, then returns element 1 of the current node's Tag.
    ''' </summary>
    Private Function GetBranchName(ByVal nd As TreeGridNode) As String
        Dim brName As String
        Dim nodeZero As TreeGridNode = nd

Again:
        Try
            If nodeZero.Parent.Cells(0).Value = enm_ArtifactConstants.conNameSpaceSeparatorTag Then

                brName = CStr(nodeZero.Tag(1))

            Else
                nodeZero = nodeZero.Parent
                GoTo Again
            End If
        Catch ex As Exception
            ' Any error while climbing, such as running out of parents, yields an empty name
            ' instead of raising.
            brName = ""
            Debug.Print(ex.StackTrace)
        End Try

        Return brName
    End Function

    Private Sub fillDetailGrid()

        Try
            dgv_Detail.Rows.Clear()
            Dim rIndx As Integer = 0

            ' The concept code has single quotes doubled for the filter. The project number and
            ' period are inserted unquoted, so they are compared as numbers.
            Dim ds As DataTable = dsInstanceMaster.Tables(enm_xBRLartifacts.tblConsolidationMember)
            'Query Data
            Dim dRows() As DataRow = ds.Select("ConceptCode = '" & Replace(CStr(treeRowZero.Cells(enm_CommonFields.ConceptHead).Value), "'", "''") & "' AND ProjNum = " & GetBranchName(treeRowZero) & " AND DateIndex = " & CStr(FinalPeriod))

            For Each Row As DataRow In dRows

                ' The grid was just cleared, so rIndx always equals the index of the row Add has
                ' just created.
                Dim nRow As Integer = dgv_Detail.Rows.Add()
                dgv_Detail.Rows(rIndx).Cells(0).Value = Trim(CStr(Row(enm_CommonFields.BranchName)))
                dgv_Detail.Rows(rIndx).Cells(1).Value = Row(enm_CommonFields.Value)

                rIndx += 1

            Next
        Catch ex As Exception
        End Try

    End Sub

    Private Sub fillSegmentGrid()

        Dim rIndx As Integer = 0

        Dim sqlCommand As String

        ' Blank branch cells are skipped, so only detail rows with a name query the matrix.
        For Each row As DataGridViewRow In dgv_Detail.Rows

            If Trim(CStr(row.Cells(0).Value)) <> "" Then

                Dim dRows() As DataRow = dsInstanceMaster.Tables(enm_xBRLartifacts.tblMatrix).Select(enm_CommonFields.BranchName & " = '" & Replace(Trim(CStr(row.Cells(0).Value)), "'", "''") & "' AND EndDate = " & CStr(FinalPeriod))

                For Each Rowss As DataRow In dRows

                    ' A Previous row is paired with its segment's Pre row, and a Current row with
                    ' its segment's Post row. Other scenarios add nothing.
                    If Rowss(enm_xBRLartifacts.conScenario) = enm_ScenarioCnt.Previous Then

                        ' The segment id has single quotes doubled before it is placed in the
                        ' filter; only the first matching row is used.
                        sqlCommand = enm_CommonFields.SegmentId & " ='" & Replace(Trim(CStr(Rowss(enm_CommonFields.SegmentId))), "'", "''") & "' AND " & enm_xBRLartifacts.conProvisionalNonProvisional & " = '" & enm_PostPre.Pre & "'"

                        ' Select(...) may return no Pre row for the segment; such segments
                        ' are skipped.
                        Dim segmentRows() As DataRow = dsInstanceMaster.Tables(enm_xBRLartifacts.tblMatrix).Select(sqlCommand)
                        If segmentRows.Length = 0 Then Continue For
                        Dim segmentRow As DataRow = segmentRows(0)

                        Dim nRow As Integer = grd_AdjstmntEntries.Rows.Add()
                        grd_AdjstmntEntries.Rows(rIndx).Cells(0).Value = segmentRow(enm_CommonFields.BranchName)

                        ' A Previous value keeps its sign only for Redeemable nodes. For example,
                        ' 250 on any other node is shown as -250.
                        If Trim(CStr(treeRowZero.Tag(0))) = enm_Consoli.Redeemable Then
                            grd_AdjstmntEntries.Rows(rIndx).Cells(1).Value = Rowss(enm_CommonFields.Value)
                        Else
                            grd_AdjstmntEntries.Rows(rIndx).Cells(1).Value = -CDbl(CStr(Rowss(enm_CommonFields.Value)))
                        End If

                        rIndx += 1

                    ElseIf Rowss(enm_xBRLartifacts.conScenario) = enm_ScenarioCnt.Current Then

                        'Query Data
                        sqlCommand = enm_CommonFields.SegmentId & " ='" & Replace(Trim(CStr(Rowss(enm_CommonFields.SegmentId))), "'", "''") & "' AND " & enm_xBRLartifacts.conProvisionalNonProvisional & " = '" & enm_PostPre.Post & "'"

                        ' If no Post row exists for the segment, Continue For moves on to the next
                        ' matrix row without adding a grid row.
                        Dim segmentRows() As DataRow = dsInstanceMaster.Tables(enm_xBRLartifacts.tblMatrix).Select(sqlCommand)
                        If segmentRows.Length = 0 Then Continue For
                        Dim segmentRow As DataRow = segmentRows(0)

                        Dim nRow As Integer = grd_AdjstmntEntries.Rows.Add()
                        grd_AdjstmntEntries.Rows(rIndx).Cells(0).Value = segmentRow(enm_CommonFields.BranchName)

                        ' The rule is mirrored for Current rows: the sign is kept only for
                        ' NonRedeemable nodes and negated otherwise.
                        If Trim(CStr(treeRowZero.Tag(0))) = enm_Consoli.NonRedeemable Then
                            grd_AdjstmntEntries.Rows(rIndx).Cells(1).Value = Rowss(enm_CommonFields.Value)
                        Else
                            grd_AdjstmntEntries.Rows(rIndx).Cells(1).Value = -CDbl(CStr(Rowss(enm_CommonFields.Value)))
                        End If

                        rIndx += 1

                    End If
                Next

            End If

        Next

    End Sub

    Private Sub Frm_ShowDetailsConsolidation_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles Me.FormClosing
        ' The form is disposed as it closes, so each display needs a new instance with SendOption
        ' called again.
        Me.Dispose(True)
    End Sub

    Private Sub Frm_ShowDetailsConsolidation_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
    End Sub

    Private Sub btn_Close_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_Close.Click
        Me.Close()
    End Sub

End Class
