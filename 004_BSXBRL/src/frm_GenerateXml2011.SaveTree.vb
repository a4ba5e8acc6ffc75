' Walks the definition tree grid and, for filled leaf nodes, adds a "NotesTextBlock" row to the
' FSNotes table of dsDefinitions that links the leaf to a target node. A row is added only when
' that target node has no filled leaf of its own. TranslateElementName supplies the target's name
' from a fixed map of element ids. When the map has no entry, GetNodeText supplies it instead, but
' only if the leaf's alternate id names an abstract element in the elements table of _dataSet.
' Nested subtrees are reached by SaveNodeTree calling itself, and every row also takes the value
' currently selected in WebCombo1.
Imports BSXBRL.clsGenerateXml_2011
Imports System.Math
Imports System.Windows.Forms.VisualStyles.VisualStyleElement.Window

Imports WebControl
Imports WebControlCS
Imports SgmlReaderDll
Imports System.DateTime

Imports BSXBRL.BSEntities
Imports BSXBRL.BLEntities
Imports BSXBRL.DEEntities
Imports BSXBRL.GSEntities
Imports Brasatia.eFiling.entits
Imports MTDataModel
Imports MTDataModelUtils
Imports System.Data.SqlClient
Imports System.DirectoryServices
Partial Public Class frm_GenerateXml2011
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' A node is handled only when HasFilledLeaf holds for it. A leaf is handled directly. For a
    ''' parent, each direct child is handled, so the parent itself never gets a row. Exceptions are
    ''' caught into a local, so a failure ends the rest of the walk while rows already added stay in
    ''' the table.
    ''' </summary>
    Private Sub SaveNodeTree(ByVal e As AdvancedDataGridView.TreeGridNode)
        Try

            ' A node with no filled leaf matches neither branch and adds nothing.
            If (e.HasChildren = 0) And (HasFilledLeaf(e)) Then
                Dim CurrentParentId, Bookmark As String
                ' The name map is tried first, and GetNodeText is used only when it returns "". A
                ' mapped name therefore wins even if the alternate id would also name an abstract
                ' element.
                Bookmark = TranslateElementName(GetElementId(e.Cells(1).Value))
                If Bookmark <> "" Then
                    Dim chknode As AdvancedDataGridView.TreeGridNode
                    chknode = GetNodeByName(Bookmark, Nothing, "")
                    ' A row is added only when the target node has no filled leaf of its own.
                    If HasFilledLeaf(chknode) = False Then
                        Dim drP As DataRow
                        ' Columns in order are: "D" plus CreateId of the leaf's xbrl id, the fixed
                        ' type, an empty value, the target's xbrl id, the target's parent id and
                        ' WebCombo1's current value. The returned row is not used further.
                        drP = dsDefinitions.Tables(Tbl_FSNotes).Rows.Add(
                            "D" & CreateId(Getxbrlid(e.Cells(0).Value)),
                            "NotesTextBlock",
                            "",
                            Getxbrlid(chknode.Cells(0).Value),
                            Parentid(chknode),
                            WebCombo1.Value
                            )
                    End If
                Else
                    ' GetNodeText returns "" unless the alternate id is an abstract element, and
                    ' in that case this leaf adds nothing.
                    CurrentParentId = GetNodeText(e)
                    If CurrentParentId <> "" Then
                        Dim chknode As AdvancedDataGridView.TreeGridNode
                        chknode = GetNodeByName(CurrentParentId, Nothing, "")
                        If HasFilledLeaf(chknode) = False Then
                            Dim drP As DataRow
                            drP = dsDefinitions.Tables(Tbl_FSNotes).Rows.Add(
                                "D" & CreateId(Getxbrlid(e.Cells(0).Value)),
                                "NotesTextBlock",
                                "",
                                Getxbrlid(chknode.Cells(0).Value),
                                Parentid(chknode),
                                WebCombo1.Value
                                )
                        End If
                    End If
                End If

            ElseIf (e.HasChildren <> 0) And (HasFilledLeaf(e)) Then
                ' Only direct children are handled in this loop, and deeper levels are reached
                ' through the recursive call below.
                For Each chx As AdvancedDataGridView.TreeGridNode In e.Nodes

                    If (chx.HasChildren = 0) And (HasFilledLeaf(chx)) Then
                        Dim CurrentParentId, Bookmark As String
                        Bookmark = TranslateElementName(GetElementId(chx.Cells(1).Value))
                        If Bookmark <> "" Then
                            Dim chknode As AdvancedDataGridView.TreeGridNode
                            chknode = GetNodeByName(Bookmark, Nothing, "")
                            If HasFilledLeaf(chknode) = False Then
                                Dim drP As DataRow
                                drP = dsDefinitions.Tables(Tbl_FSNotes).Rows.Add(
                                    "D" & CreateId(Getxbrlid(chx.Cells(0).Value)),
                                    "NotesTextBlock",
                                    "",
                                    Getxbrlid(chknode.Cells(0).Value),
                                    Parentid(chknode),
                                    WebCombo1.Value
                                    )
                            End If
                        Else
                            ' This is the same fallback as in the leaf branch, applied to the
                            ' child.
                            CurrentParentId = GetNodeText(chx)
                            If CurrentParentId <> "" Then
                                Dim chknode As AdvancedDataGridView.TreeGridNode
                                chknode = GetNodeByName(CurrentParentId, Nothing, "")
                                If HasFilledLeaf(chknode) = False Then
                                    Dim drP As DataRow
                                    drP = dsDefinitions.Tables(Tbl_FSNotes).Rows.Add(
                                        "D" & CreateId(Getxbrlid(chx.Cells(0).Value)),
                                        "NotesTextBlock",
                                        "",
                                        Getxbrlid(chknode.Cells(0).Value),
                                        Parentid(chknode),
                                        WebCombo1.Value
                                        )
                                End If
                            End If
                        End If
                    ElseIf (chx.HasChildren <> 0) And (HasFilledLeaf(chx)) Then
                        ' The recursive call re-enters the parent branch for this child, so its
                        ' own children are handled at the next depth.
                        SaveNodeTree(chx)
                    End If
                Next
            End If

        Catch ex As Exception
            Dim mg As Exception
            mg = ex
        End Try
    End Sub

    ''' <summary>
    ''' Maps a leaf's element id to the element name of the node its note attaches to, using exact,
    ''' case-sensitive matches. For example, "tangible-assets" returns "tangible-fixed-asset", which
    ''' SaveNodeTree then passes to GetNodeByName.
    ''' </summary>
    Private Function TranslateElementName(ByVal e As String) As String
        Dim s As String
        s = CStr(e)
        If s = "net-property-plant-and-equipment-before-technical-obsolence-and-manifactung-defects" Then
            Return "net-property-plant-and-equipment-before-technical-obsolence-and-manufacturing-defects"
        ElseIf s = "tangible-assets" Then
            Return "tangible-fixed-asset"
        ElseIf s = "change-in-unrealised-foreign-exchange-differences" Then
            Return "unrealised-foreign-exchange-gains-losses"
        ElseIf s = "total-assets-attributable-to-equity-holders-of-parent" Then
            Return "total-equity-attributable-to-equity-holders-of-parent"
        ElseIf s = "income-tax-paid" Then
            Return "income-taxes-paid"
        ElseIf s = "assets-classified-as-held-for-sale-or-as-held-for-distribution-to-owners" Then
            Return "assets-classified-as-held-for-sale"
        ElseIf s = "increase-decrease-in-income-taxes-receivable" Then
            Return "income-taxes-receivable"
        ElseIf s = "disposals-of-financial-instruments" Then
            Return "disposals-of-or-maturities-of-financial-instruments"
        ElseIf s = "profit-loss-attributable-to-equity-holders-of-parent-entity" Then
            Return "profit-loss-attributable-to-equity-holders-of-parent"
        ElseIf s = "other-ocl-arising-on-revaluation-of-property-plant-and-equipment" Then
            Return "other-net-ocl-arising-on-revaluation-which-can-not-be-reclassified"
        ElseIf s = "significant-impairment" Then
            Return "significant-impairment-for-period"
        ElseIf s = "repayments-of-finance-lease-liabilities" Then
            Return "payment-of-finance-lease-liabilities"
        ElseIf s = "item-that-may-be-subsequently-reclassified-other-net-oci" Then
            Return "item-that-may-be-subsequently-reclassified-subsequently-to-profit-or-loss-other-net-oci"
        ElseIf s = "item-that-will-not-be-subsequently-reclassified-total-net-oci" Then
            Return "item-that-will-not-be-subsequently-reclassified-subsequently-to-profit-or-loss-total-net-oci"
        ElseIf s = "change-in-fair-value-recognised-in-other-net-ocl-of-entity" Then
            Return "change-in-fair-value-recognised-in-other-net-ocl"
        Else
            ' Returning "" means there is no mapping, which sends SaveNodeTree to the GetNodeText
            ' fallback.
            Return ""
        End If
    End Function

    ''' <summary>
    ''' Returns the node's alternate id only when the elements table holds an element of that name
    ''' with abstract='true'; otherwise it returns "".
    ''' </summary>
    Private Function GetNodeText(ByVal e As AdvancedDataGridView.TreeGridNode) As String
        Dim gf As String
        gf = AlternateId(e.Cells(1).Value, MTNameSpace)
        ' Single quotes are doubled so that a name containing an apostrophe stays a valid
        ' DataTable filter literal, for example O'Neil becomes O''Neil.
        If _dataSet.Tables(tblElements).Select("abstract='true' and name='" & Replace(gf, "'", "''") & "'").Length > 0 Then
            Return gf
        Else
            Return ""
        End If
    End Function

End Class
