' Queries the form's ModelDataSet with DataTable.Select and maps taxonomy elements onto nodes of
' the tgv_Taxonomy tree. Filters are built from the arguments and from the entry selected in
' cmb_Name. ResolveNode and FindNodeByPath turn a dash-separated path from LabelPathIndex or
' CodePathIndex into a tree node, and keep it only if its first cell matches. GetSaveStatus
' combines IsLeafTag's worksheet check with an ENTITYCOREDATA lookup for the current node to pick
' one of four status constants. The LookupValue overloads and GetSaveStatus return an empty string
' or 0 when a query throws.
Partial Public Class frm_cstmTagging
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Returns the ELE_NAME of the first strXBRLDATA row with this ELE_ID, or an empty string when
    ''' no row matches.
    ''' </summary>
    Private Function LookupValue(ByVal elementId As Integer) As Object
        Try
            If ModelDataSet.Tables(strXBRLDATA).Select("ELE_ID = " & elementId).Length > 0 Then
                Return ModelDataSet.Tables(strXBRLDATA).Select("ELE_ID = " & elementId)(0)("ELE_NAME")
            Else
                Return ""
            End If
        Catch ex As Exception
            Return ""
        End Try
    End Function


    ''' <summary>
    ''' Picks the filter by priority: contextId if given, else the dimension, else context alone.
    ''' The result is the first match's ELE_ID, or 0 when nothing matches.
    ''' </summary>
    Private Function LookupValue(ByVal context As String, ByVal columnId As String, Optional ByVal contextId As String = "", Optional ByVal dimension As String = "") As Object
        Try
            If contextId <> "" Then
                If ModelDataSet.Tables(strXBRLDATA).Select("CNT_ID = '" & contextId & "' AND COL_ID = '" & columnId & "'").Length > 0 Then
                    Return ModelDataSet.Tables(strXBRLDATA).Select("CNT_ID = '" & contextId & "' AND COL_ID = '" & columnId & "'")(0)("ELE_ID")
                Else
                    Return 0
                End If
            ElseIf dimension <> "" Then
                If ModelDataSet.Tables(strXBRLDATA).Select("CNT_CNTXT = '" & context & "' AND COL_ID = '" & columnId & "' AND CNT_DIM = '" & dimension & "'").Length > 0 Then
                    Return ModelDataSet.Tables(strXBRLDATA).Select("CNT_CNTXT = '" & context & "' AND COL_ID = '" & columnId & "' AND CNT_DIM = '" & dimension & "'")(0)("ELE_ID")
                Else
                    Return 0
                End If
            Else
                If ModelDataSet.Tables(strXBRLDATA).Select("CNT_CNTXT = '" & context & "' AND COL_ID = '" & columnId & "'").Length > 0 Then
                    If ModelDataSet.Tables(strXBRLDATA).Select("CNT_CNTXT = '" & context & "' AND COL_ID = '" & columnId & "'").Length > 0 Then
                        ' Under the context-only filter, a SUBSECINTER row wins over all others.
                        If ModelDataSet.Tables(strXBRLDATA).Select("CNT_CNTXT = '" & context & "' AND SEC_ID = 'SUBSECINTER' AND COL_ID = '" & columnId & "'").Length > 0 Then
                            Return ModelDataSet.Tables(strXBRLDATA).Select("CNT_CNTXT = '" & context & "' AND SEC_ID = 'SUBSECINTER' AND COL_ID = '" & columnId & "'")(0)("ELE_ID")
                        Else
                            ' Otherwise only Standard or blank SUSE_POSS rows count. If none
                            ' exist, indexing (0) throws and the Catch returns 0.
                            Return ModelDataSet.Tables(strXBRLDATA).Select("CNT_CNTXT = '" & context & "' AND COL_ID = '" & columnId & "' AND SUSE_POSS IN ('Standard', '')")(0)("ELE_ID")
                        End If
                    Else
                        Return ModelDataSet.Tables(strXBRLDATA).Select("CNT_CNTXT = '" & context & "' AND COL_ID = '" & columnId & "'")(0)("ELE_ID")
                    End If
                Else
                    Return 0
                End If
            End If
        Catch ex As Exception
            Return 0
        End Try
    End Function


    Private Function ResolveNode(ByVal elementId As Integer, ByVal columnId As String) As AdvancedDataGridView.TreeGridNode
        ' A path keyed by column takes precedence over one keyed by element.
        Dim path As String = LabelPathIndex.Item(columnId)
        If path Is Nothing Then
            path = CodePathIndex.Item(elementId)
            If path Is Nothing Then
                Return Nothing
            End If
        End If
        Dim parts As Array = path.Split("-"c)
        Dim node As AdvancedDataGridView.TreeGridNode = Nothing
        Dim index As Integer
        ' Paths are stored leaf-first. The last non-empty part indexes tgv_Taxonomy's top-level
        ' nodes and each earlier part a child. For "2-0-5": top node 5, its child 0, then that
        ' node's child 2.
        For index = parts.Length - 1 To 0 Step -1
            If CStr(parts(index)) <> "" Then
                If node IsNot Nothing Then
                    node = node.Nodes(CInt(Val(parts(index))))
                Else
                    node = tgv_Taxonomy.Nodes(CInt(Val(parts(index))))
                End If
            End If
        Next
        ' The walked node is accepted only if its first cell holds elementId.
        If Val(node.Cells(0).Value) = elementId Then
            Return node
        End If
        Return Nothing
    End Function


    Private Function GetSaveStatus() As Integer
        Try
            Dim node As AdvancedDataGridView.TreeGridNode = tgv_Taxonomy.CurrentNode
            Dim isTagged As Boolean = IsLeafTag(Spreadsheet.ActiveWorksheet)
            ' Both the worksheet tag and a matching ENTITYCOREDATA row for the current node and
            ' selected column give FORMATEROORTextBox. The row alone gives ISDIMENSION_ELEMENT,
            ' the tag alone CONTEXTREF_ELEMENT, and neither NORMAL_ELEMENT.
            If isTagged = True And ModelDataSet.Tables("ENTITYCOREDATA").Select("INDEX_NO='" & node.Cells(0).Value & "' AND COL_ID='" & cmb_Name.ItemData1(cmb_Name.SelectedIndex) & "'").Length > 0 Then

                Return FORMATEROORTextBox
            Else
                If ModelDataSet.Tables("ENTITYCOREDATA").Select("INDEX_NO='" & node.Cells(0).Value & "' AND COL_ID='" & cmb_Name.ItemData1(cmb_Name.SelectedIndex) & "'").Length > 0 Then
                    Return ISDIMENSION_ELEMENT
                Else
                    If isTagged = True Then
                        Return CONTEXTREF_ELEMENT
                    Else
                        Return NORMAL_ELEMENT
                    End If
                End If
            End If
        Catch ex As Exception
            ' Failures, such as having no current node, give 0.
            Return 0
        End Try

    End Function


    Private Function IsLeafTag(ByVal cell As Object) As Boolean
        ' The cell's own address is tried first, then its offset address. Both are LIKE patterns
        ' against INDEX_NO, restricted to the selected column.
        If ModelDataSet.Tables("ENTITYCOREDATA").Select("INDEX_NO LIKE '" & BuildCellAddress(cell) & "' AND COL_ID='" & cmb_Name.ItemData1(cmb_Name.SelectedIndex) & "'").Length > 0 Then
            Return True
        Else
            If ModelDataSet.Tables("ENTITYCOREDATA").Select("INDEX_NO LIKE '" & BuildOffsetCellAddress(cell) & "' AND COL_ID='" & cmb_Name.ItemData1(cmb_Name.SelectedIndex) & "'").Length > 0 Then
                Return True
            Else
                Return False
            End If
        End If
    End Function


    Private Function FindNodeByPath(ByVal columnId As String) As AdvancedDataGridView.TreeGridNode
        ' Unlike ResolveNode, there is no fallback to CodePathIndex.
        Dim path As String = LabelPathIndex.Item(columnId)
        If path Is Nothing Then
            Return Nothing
        End If
        Dim parts As Array = path.Split("-"c)
        Dim node As AdvancedDataGridView.TreeGridNode = Nothing
        Try
            Dim index As Integer
            For index = parts.Length - 1 To 0 Step -1
                If CStr(parts(index)) <> "" Then
                    If node IsNot Nothing Then
                        node = node.Nodes(CInt(Val(parts(index))))
                    Else
                        node = tgv_Taxonomy.Nodes(CInt(Val(parts(index))))
                    End If
                End If
            Next
        Catch ex As Exception
        End Try
        ' The node's first cell is compared with columnId, not with an element ID.
        If node IsNot Nothing AndAlso node.Cells(0).Value = columnId Then

            Return node
        Else

            Return Nothing
        End If
    End Function

End Class
