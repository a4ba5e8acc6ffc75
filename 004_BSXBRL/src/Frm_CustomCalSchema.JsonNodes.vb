' Builds a tree grid from a flat DataTable whose rows point to their parent through ParentId.
' LoadChildNodes adds one child node for each row under the given parent Id and fills its cells.
' It records the node's index path in _hashtable3 and _expandedNodes, and adds a row to
' _schemaTable. It then recurses depth-first on the new row's Id.
Imports System.Text
Imports WeifenLuo.WinFormsUI.Docking
Imports Microsoft.VisualBasic
Imports Ionic.Zip
Imports System.Net.Mime.MediaTypeNames
Imports System.Runtime.Remoting.Channels

Partial Public Class Frm_CustomCalSchema
    Inherits System.Windows.Forms.Form

    Private Sub LoadChildNodes(ByVal node As AdvancedDataGridView.TreeGridNode, ByVal level As Integer, ByVal dt_json As DataTable, Optional ByVal _int_Sno As Integer = 0, Optional ByVal ptr_Label As String = "", Optional ByVal pbk_Label As String = "")
        ' Children are the rows whose ParentId, compared as text, equals level.
        If dt_json.Select("ParentId='" & level & "'").Length > 0 Then
            Dim aRows() As DataRow = dt_json.Select("ParentId='" & level & "'")
            For index = 0 To aRows.Length - 1
                Dim aRow As DataRow = CType(aRows(index), DataRow)
                Try
                    node.Nodes.Add(aRow("presentationLabel"))
                    Dim chNode As AdvancedDataGridView.TreeGridNode = node.Nodes(node.Nodes.Count - 1)
                    chNode.DefaultCellStyle.BackColor = Color.Azure
                    chNode.Cells(3).Value = aRow("Id")
                    ' Heading and SubHead become the codes 1 and 2 in cell 4, while cell 10 keeps
                    ' the raw taxonomy text.
                    If Convert.ToString(aRow("taxonomy")).Trim() = "Heading" Then
                        chNode.Cells(4).Value = "1"
                    ElseIf Convert.ToString(aRow("taxonomy")).Trim() = "SubHead" Then
                        chNode.Cells(4).Value = "2"
                    Else
                        chNode.Cells(4).Value = aRow("taxonomy")
                    End If
                    chNode.Cells(5).Value = ""
                    chNode.Cells(6).Value = ""
                    chNode.Cells(7).Value = tgv_taxonomy.FullPath(chNode, "")
                    chNode.Cells(8).Value = aRow("isBreakdownHeading")
                    chNode.Cells(9).Value = aRow("isStatic")
                    chNode.Cells(10).Value = aRow("taxonomy")

                    'LYP Add
                    If Convert.ToString(aRow("presentationPreferLabel")).Trim().Contains("first") = True And _
                        Convert.ToString(aRow("presentationPreferLabel")).Trim().Contains("LYP") = True Then
                        ' A preferred label containing both first and LYP gets an empty child
                        ' node.
                        chNode.Nodes.Add(New AdvancedDataGridView.TreeGridNode())
                    End If


                    If _hashtable3(CStr(chNode.Cells(1).Value)) Is Nothing Then
                        _hashtable3.Add(CStr(chNode.Cells(1).Value), tgv_taxonomy.FullIndexPath(chNode))
                    End If

                    ' Only the first node for an Id keeps its index path; each later one adds its
                    ' Id, label and parent label, tab separated, to _duplicateBuilder.
                    If _expandedNodes(aRow("Id")) Is Nothing Then
                        _expandedNodes.Add(aRow("Id"), tgv_taxonomy.FullIndexPath(chNode))

                    Else
                        _duplicateBuilder.Append(aRow("Id") & vbTab & aRow("presentationLabel") & vbTab & chNode.Parent.Cells(0).Value & vbTab)
                    End If
                    _rowCounter += 1
                    ' _int_Sno is the counter of the parent's schema row, or 0 at the top level.
                    _schemaTable.Rows.Add(_rowCounter, CInt(aRow("Id")), _int_Sno, CInt(aRow("ParentId")), aRow("presentationLabel"), aRow("presentationName"), aRow("Name"), chNode.Cells(1).Value, ptr_Label, "", pbk_Label, Common.getLangCode(Convert.ToString(chNode.Cells(0).Value)))
                    _schemaTable.AcceptChanges()

                    ' The row just added passes its counter down, so a parent written as row 5
                    ' gives its children _int_Sno 5.
                    LoadChildNodes(chNode, CInt(aRow("Id")), dt_json, _rowCounter, ptr_Label, pbk_Label)

                    If chNode.HasChildren Then
                        ' Once the real children are loaded, a node that has any children gets one
                        ' more empty node after them.
                        chNode.Nodes.Add(New AdvancedDataGridView.TreeGridNode())
                    End If

                Catch ex As Exception
                End Try
            Next
        End If

    End Sub

End Class
