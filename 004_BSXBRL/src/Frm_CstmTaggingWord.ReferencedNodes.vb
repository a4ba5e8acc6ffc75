' Builds the child rows of the referenced-elements tree grid from a DataTable of parent/child
' search links, and checks a dataset table for rows tied to a row number. PopulateNodes walks down
' to leaf nodes and follows single-row links to the next search column. It then either hands off
' to PopulateTaxonomyNodes or adds one child per linking row. Added children whose nested path
' already has a tagging row with no substitute element take that tagging's values.
Imports System.Runtime.InteropServices
Imports System.Windows.Forms.AxHost

Imports DevExpress.Office.StructuredStorage

Imports AdvancedDataGridView
Imports App
Partial Public Class Frm_CstmTaggingWord
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Three cases decide the work. A node with children only passes the call on, a search column
    ''' with exactly one linking row is followed further, and anything else adds children or
    ''' delegates.
    ''' </summary>
    Private Sub PopulateNodes(ByVal rNd As TreeGridNode, ByVal iSrchCol As Integer, ByVal dt As DataTable, _
                                ByVal sTxt As String, Optional ByVal intEnblEdtng As Integer = 2, Optional ByVal iOptn As Integer = 0, _
                                Optional ByVal sElId As String = "", Optional ByVal sCstmId As String = "")
        ' Adds child node Referenced Elements

        If rNd.HasChildren Then
            ' Only leaves are filled. Each child keeps the same search column and is collapsed
            ' after filling.
            For Each cNd As TreeGridNode In rNd.Nodes
                PopulateNodes(cNd, iSrchCol, dt, sTxt, intEnblEdtng, iOptn, sElId, sCstmId)
                If cNd.HasChildren Then
                    cNd.Collapse()
                End If
            Next

        ElseIf dt.Select("ParentNodeId = '" + CStr(iSrchCol) + "'").Length = 1 Then
            ' A single link adds no node; the same node is checked again with that row's
            ' ParentSearchCol. For example, iSrchCol 7 with one row whose ParentSearchCol is 12
            ' restarts the check at 12.
            PopulateNodes(rNd, CInt(dt.Select("ParentNodeId = '" + CStr(iSrchCol) + "'")(0)("ParentSearchCol")), dt, sTxt, intEnblEdtng, iOptn, sElId, sCstmId)
            If rNd.HasChildren Then
                rNd.Collapse()
            End If
        Else
            ' With no linking rows and the default editing value 2, taxonomy nodes are built
            ' instead. With no rows and any other value, the loop below adds nothing.
            If dt.Select("ParentNodeId = '" + CStr(iSrchCol) + "'").Length = 0 And intEnblEdtng = 2 Then
                PopulateTaxonomyNodes(rNd, _baseLevel, dt, iOptn, CStr(rNd.Cells(ManifestKeyHolder.GetInt(240472)).Value), sCstmId)
                Return
            End If
            For Each dtRow As DataRow In dt.Select("ParentNodeId = '" + CStr(iSrchCol) + "'")
                Try

                    Dim childnode = rNd.Nodes.Add(CStr(dtRow("ChildSearchCol")))
                    ' The node just added is last in the collection, so it is fetched at index
                    ' Count - 1.
                    Dim dtRvwNd As TreeGridNode = rNd.Nodes(rNd.Nodes.Count - 1)
                    dtRvwNd.Cells(0).Value = Frm_CstmTaggLoad.iChildSrchCol
                    ' A row counter of 5 gives "5-1".
                    dtRvwNd.Cells(1).Value = CStr(_rowCounter) + "-1"
                    ' Get the element name of Referenced element that is entered Child Search Id
                    dtRvwNd.Cells(Frm_CstmTaggLoad.iRefElNme).Value = CStr(dtRow(Frm_CstmTaggLoad.sRfElNme))

                    ' Get the parent nesting path and add the node value.
                    Dim sNestdPth As String = SessionState.ToText(tgv_Taxonomy.FullPath(dtRvwNd, ""))

                    '  if the node is in form taggings then get the default values.
                    If _taggingTable.Select("NestedPath = '" + sNestdPth + "' and SubstitueElementId is null ").Length > 0 Then
                        ' Only the first tagging row with this path is used.
                        Dim drEl As DataRow = _taggingTable.Select("NestedPath = '" + sNestdPth + "' and SubstitueElementId is null ")(0)

                        ' this condition is checked for same Search Id but element is dimensonal then node is set with the current search Id.

                        If CStr(dtRow("ChildSearchCol")) <> _taggingTable.Select("NestedPath = '" + sNestdPth + "' and SubstitueElementId is null")(0)("ChildSearchCol") Then


                            ' When the search ids differ, the value comes from the node's own
                            ' child-search cell instead of the tagging row.
                            dtRvwNd.Value = CStr(dtRvwNd.Cells(Frm_CstmTaggLoad.iChldSrchRow).Value)


                        Else

                            dtRvwNd.Value = NumberConverter.Format(SessionState.Clean(_taggingTable.Select("NestedPath = '" + sNestdPth + "' and SubstitueElementId is null")(0)("ChildSearchCol")))

                        End If

                        ' Yellow marks nodes filled from an existing tagging.
                        dtRvwNd.Cells(0).Style.BackColor = Color.Yellow

                        dtRvwNd.Cells(Frm_CstmTaggLoad.iChildStPos).Value = NumberConverter.Format(SessionState.Clean(drEl(Frm_CstmTaggLoad.iSubsStPos)))
                        dtRvwNd.Cells(Frm_CstmTaggLoad.iChildEndPos).Value = NumberConverter.Format(SessionState.Clean(drEl(Frm_CstmTaggLoad.iSubsEndPos)))

                        dtRvwNd.Cells(Frm_CstmTaggLoad.iUnitCol).Value = SessionState.Clean(dtRow(Frm_CstmTaggLoad.sUnitKey))

                        dtRvwNd.Cells(Frm_CstmTaggLoad.iRefElId).Value = SessionState.Clean(dtRow(Frm_CstmTaggLoad.sCstElmr))
                        dtRvwNd.Cells(Frm_CstmTaggLoad.iMulSelKey).Value = sTxt
                        dtRvwNd.Cells(Frm_CstmTaggLoad.iCntxtDte).Value = sElId
                        dtRvwNd.Cells(Frm_CstmTaggLoad.iCntxtMem).Value = sCstmId

                    End If
                    If dtRvwNd.HasChildren Then
                        dtRvwNd.Collapse()
                    End If

                Catch ex As Exception
                    ' A failing row is reported and the loop goes on, so some children may be
                    ' added and others not.
                    SessionState.ShowError(ex.Message)
                End Try
            Next
        End If

    End Sub

    ''' <summary>
    ''' Returns True when the filter built around iRow matches at least one row. Any exception is
    ''' shown and counts as no match.
    ''' </summary>
    Private Function HasMatchingRows(ByVal iRow As Integer) As Boolean
        Try
            If _dataSet.Tables(ManifestDataHolder.GetString2(20559)).Select(ManifestDataHolder.GetString2(28053) + iRow.ToString() + ManifestDataHolder.GetString2(368432)).Length > 0 Then
                Return True
            End If
            Return False
        Catch ex As Exception
            SessionState.ShowError(ManifestDataHolder.GetString2(387990) + ex.Message)
            Return False
        End Try
    End Function

End Class
