' Colours and weights the cells of a tree-grid node according to how it relates to other nodes
' recorded in the Dimensional_Data table of ModelDataSet. ApplyNodeRules finds related rows by the
' tags stored in the node's first two cells, locates partner nodes with FindNodeByPath, and then
' either restyles both sides or hands the pair to ReconcileTaggedNodes. Styles come from the
' shared normalstyle and nonmtchstyle objects, and fonts from SetCellFont and SetBoldCellFont.
' ApplyCellStyles separately greys out the third and fourth cells.
Imports BSXBRL.mdlGeneral
Imports System.Data.SqlClient
Imports System.Runtime.CompilerServices
Imports AdvancedDataGridView
Imports BSXBRL.ReportCustomizer

Partial Public Class frm_cstmTagging
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Only the first non-empty lookup is acted on (cell 0 tag with Is_Value=0, then cell 1 tag
    ''' with Is_Value=0, then cell 1 tag with Is_Value=1), because every path through each branch
    ''' ends in Exit Sub. When none match, the code after the Try block styles e alone.
    ''' </summary>
    Private Sub ApplyNodeRules(e As TreeGridNode)
        Try

            ' Only the first matching row of each lookup is used below.
            Dim nmlr = ModelDataSet.Tables("Dimensional_Data").Select("Is_Value=0  and Rel_Con='" & e.Cells(0).Tag & "'")
            Dim nmsr = ModelDataSet.Tables("Dimensional_Data").Select("Is_Value=0  and Rel_Con='" & e.Cells(1).Tag & "'")
            Dim labelsr = ModelDataSet.Tables("Dimensional_Data").Select("Is_Value=1  and Rel_Con='" & e.Cells(1).Tag & "'")
            If nmlr.Length > 0 Then
                ' rowA is the node at the row's Parent path, and rowB is the node at the path held
                ' in a second column.
                Dim rowA = FindNodeByPath(CStr(nmlr(0)!Parent))
                Dim rowB = FindNodeByPath(CStr(nmlr(0)(AppHelpers.ManifestDataHolder.GetString2(12887))))
                If rowA IsNot Nothing Then
                    ' When both e and rowA have text in both cells, the pair gets regular fonts.
                    ' Each checked cell is normal if it is empty or belongs to a parent node, and
                    ' is otherwise marked as non-matching.
                    If CStr(Trim(e.Cells(0).Value)) <> "" And CStr(Trim(rowA.Cells(0).Value)) <> "" And CStr(Trim(e.Cells(1).Value)) <> "" And CStr(Trim(rowA.Cells(1).Value)) <> "" Then
                        SetCellFont(e)
                        If e.Cells(0).Value = "" Or e.HasChildren = True Then
                            e.Cells(0).Style = normalstyle
                        Else
                            e.Cells(0).Style = nonmtchstyle
                        End If
                        SetCellFont(rowB)
                        If rowB.Cells(1).Value = "" Or rowB.HasChildren = True Then
                            rowB.Cells(1).Style = normalstyle
                        Else
                            rowB.Cells(1).Style = nonmtchstyle
                        End If
                        Exit Sub
                    End If


                End If
                ' Reached when rowA is missing, or when rowA exists but at least one of the four
                ' cells is blank.
                If rowA Is Nothing Then
                    ' With no parent node, the pairing is left to ReconcileTaggedNodes with rowB
                    ' first and e second. The next branch passes them the other way round.
                    ReconcileTaggedNodes(rowB, e)
                    Exit Sub
                Else
                    SetBoldCellFont(e)
                    SetBoldCellFont(rowB)
                    ' Bolded pairs match only when both cell values agree. For example, rowA
                    ' ('A','B') against e ('A','B') gives normal style, while any difference marks
                    ' e's first cell and rowB's second as non-matching.
                    If CStr(rowA.Cells(0).Value) = CStr(e.Cells(0).Value) And CStr(rowA.Cells(1).Value) = CStr(e.Cells(1).Value) Then
                        ''mtch
                        e.Cells(0).Style = normalstyle
                        rowB.Cells(1).Style = normalstyle
                        Exit Sub
                    Else
                        e.Cells(0).Style = nonmtchstyle
                        rowB.Cells(1).Style = nonmtchstyle
                        Exit Sub
                    End If
                End If

            End If
            If nmsr.Length > 0 Then
                Dim rowA = FindNodeByPath(CStr(nmsr(0)!Parent))
                Dim rowB = FindNodeByPath(CStr(nmsr(0)(AppHelpers.ManifestDataHolder.GetString2(12743))))
                If rowA IsNot Nothing Then
                    ' Unlike the first branch, this blank check looks at rowB and rowA rather than
                    ' e.
                    If CStr(Trim(rowB.Cells(0).Value)) <> "" And CStr(Trim(rowA.Cells(0).Value)) <> "" And CStr(Trim(rowB.Cells(1).Value)) <> "" And CStr(Trim(rowA.Cells(1).Value)) <> "" Then
                        SetCellFont(e)
                        If e.Cells(1).Value = "" Or e.HasChildren = True Then
                            e.Cells(1).Style = normalstyle
                        Else
                            e.Cells(1).Style = nonmtchstyle
                        End If
                        SetCellFont(rowB)
                        If rowB.Cells(0).Value = "" Or rowB.HasChildren = True Then
                            rowB.Cells(0).Style = normalstyle
                        Else
                            rowB.Cells(0).Style = nonmtchstyle
                        End If
                        Exit Sub
                    End If


                End If
                If rowA Is Nothing Then
                    ReconcileTaggedNodes(e, rowB)
                    Exit Sub
                Else
                    SetBoldCellFont(e)
                    SetBoldCellFont(rowB)
                    ' Here the comparison is between rowA and rowB, and the first cell of both e
                    ' and rowB is restyled.
                    If CStr(rowA.Cells(0).Value) = CStr(rowB.Cells(0).Value) And CStr(rowA.Cells(1).Value) = CStr(rowB.Cells(1).Value) Then
                        ''mtch
                        e.Cells(0).Style = normalstyle
                        rowB.Cells(0).Style = normalstyle
                        Exit Sub
                    Else
                        e.Cells(0).Style = nonmtchstyle
                        rowB.Cells(0).Style = nonmtchstyle
                        Exit Sub
                    End If
                End If

            End If

            If labelsr.Length > 0 Then
                ' In the label branch neither node comes from Parent: both paths are read from the
                ' row's other columns, and e itself is only compared, never restyled.
                Dim rowA = FindNodeByPath(CStr(labelsr(0)(AppHelpers.ManifestDataHolder.GetString2(12743))))
                Dim rowB = FindNodeByPath(CStr(labelsr(0)(AppHelpers.ManifestDataHolder.GetString2(12887))))
                If rowA IsNot Nothing Then
                    If CStr(Trim(rowA.Cells(0).Value)) <> "" And CStr(Trim(e.Cells(0).Value)) <> "" And CStr(Trim(rowA.Cells(1).Value)) <> "" And CStr(Trim(e.Cells(1).Value)) <> "" Then
                        SetCellFont(rowB)
                        If rowB.Cells(1).Value = "" Or rowB.HasChildren = True Then
                            rowB.Cells(1).Style = normalstyle
                        Else
                            rowB.Cells(1).Style = nonmtchstyle
                        End If
                        SetCellFont(rowA)
                        If rowA.Cells(0).Value = "" Or rowA.HasChildren = True Then
                            rowA.Cells(0).Style = normalstyle
                        Else
                            rowA.Cells(0).Style = nonmtchstyle
                        End If
                        Exit Sub
                    End If


                End If
                If rowA Is Nothing Then
                    ReconcileTaggedNodes(rowB, rowA)
                    Exit Sub
                Else
                    SetBoldCellFont(rowA)
                    SetBoldCellFont(rowB)
                    If CStr(rowA.Cells(0).Value) = CStr(e.Cells(0).Value) And CStr(rowA.Cells(1).Value) = CStr(e.Cells(1).Value) Then
                        ''mtch
                        rowA.Cells(0).Style = normalstyle
                        rowB.Cells(0).Style = normalstyle
                        Exit Sub
                    Else
                        rowA.Cells(0).Style = nonmtchstyle
                        rowB.Cells(0).Style = nonmtchstyle
                        Exit Sub
                    End If
                End If

            End If

        Catch ex As Exception
            ' After logging, execution continues to the fallback below, so e is still styled after
            ' a failure.
            logException(ex)
        End Try
        ' Fallback for when no related row was found or an exception occurred: a blank first cell
        ' or a parent node counts as normal, and anything else as non-matching.
        If e.Cells(0).Value = "" Or e.HasChildren = True Then
            SetCellFont(e)
            e.Cells(0).Style = normalstyle
            Exit Sub
        Else
            SetCellFont(e)
            e.Cells(0).Style = nonmtchstyle
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' Greys the third and fourth cells and sets on each cell's Style a font whose family, size and
    ''' style come from the lookup helpers.
    ''' </summary>
    Private Sub ApplyCellStyles(e As TreeGridNode)
        e.Cells(2).Style.ForeColor = Color.Gray
        e.Cells(2).Style.Font = New Font(AppHelpers.ManifestDataHolder.GetString2(33193), AppHelpers.EnumLookup.DecodeFloat(271600), CType(AppHelpers.EnumLookup.GetInt(271604), FontStyle))
        e.Cells(3).Style.ForeColor = Color.Gray
        e.Cells(3).Style.Font = New Font(AppHelpers.ManifestDataHolder.GetString2(33193), AppHelpers.EnumLookup.DecodeFloat(271616), CType(AppHelpers.EnumLookup.GetInt(271620), FontStyle))
    End Sub
End Class
