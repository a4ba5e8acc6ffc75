' Sets how far the taxonomy tree grid opens when the WebCombo1 choice changes, and offers to
' reopen the Excel file when taxonomy rows look unmapped. ApplyExpandStateFromCombo walks only the
' root's direct children. For each child, ShouldExpandNode or IsNodeChecked decides whether to
' collapse it, reading the copy-flag column of Se_WebIndTaxonomy_TaxDetail under the id held in
' the node's first Tag entry.
Imports System.Linq
Imports System.Data.SqlClient
Imports Brasatia.CGST.DALC
Imports Brasatia.CGST.ENTITY
Imports System.Data.OleDb
Imports System.IO
Imports BrasatiaDownload.Ext
Imports System.Data.Common
Imports System.Security.Cryptography
Imports AdvancedDataGridView
Imports App
Partial Public Class frm_GenerateXmlNewCi
   Inherits System.Windows.Forms.Form

   Private Sub PromptReopenExcel()
      Try
         ' The prompt appears when any row has member id 0 and detail id 1.
         If AppSettings.ExportData.Tables("WebIndTaxonomy").Select("MstIndTaxonomyMemberId = 0 AND TaxanomyDetailId = 1").Count() > 0 Then
            If MessageBox.Show("Some taxonomy elements are not mapped. Do you want to reopen the Excel file?", "Confirm", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
               FormRegistry.MainForm.ReOpenExcel()
            End If
         End If

      Catch ex As Exception
         ' Errors are only shown, never rethrown.
         MessageBox.Show("Error : " & ex.Message)
      End Try
   End Sub

   Private Function ShouldExpandNode(ByVal strNodeIdInt As Integer) As Boolean
      Try
         ' Convert.ToString turns DBNull into an empty string, so a blank flag defers to the
         ' parent. For example, a blank node 7 whose parent 3 holds "X_Period" returns False.
         If Convert.ToString(AppSettings.ExportData.Tables("Se_WebIndTaxonomy_TaxDetail").Select("MstIndTaxonomyId=" & strNodeIdInt.ToString())(0)("MstTaxanomyMapRelationCopyflag")) = "" Then
            Return ShouldExpandNode(CInt(Convert.ToString(AppSettings.ExportData.Tables("Se_WebIndTaxonomy_TaxDetail").Select("MstIndTaxonomyId=" & strNodeIdInt.ToString())(0)("MstIndTaxonomyParentId"))))
         ElseIf Convert.ToString(AppSettings.ExportData.Tables("Se_WebIndTaxonomy_TaxDetail").Select("MstIndTaxonomyId=" & strNodeIdInt.ToString())(0)("MstTaxanomyMapRelationCopyflag")).Trim().Contains("_Period") Then
            Return False
         Else
            Return True
         End If
      Catch ex As Exception
         ' A missing row or a non-numeric parent id throws here and gives True, which ends the
         ' recursion.
         Return True
      End Try
   End Function

   Private Function IsNodeChecked(ByVal strNodeIdInt As Integer) As Boolean
      ' Like ShouldExpandNode, an id with no matching row falls back to True.
      Try
         ' Unlike ShouldExpandNode, a blank flag is not resolved through parents; only this node's
         ' own flag counts.
         If Convert.ToString(AppSettings.ExportData.Tables("Se_WebIndTaxonomy_TaxDetail").Select("MstIndTaxonomyId=" & strNodeIdInt.ToString())(0)("MstTaxanomyMapRelationCopyflag")).Trim().Contains("_Window") Then
            Return False
         Else
            Return True
         End If
      Catch ex As Exception
         Return True
      End Try
   End Function

   Private Sub ApplyExpandStateFromCombo(ByVal sender As Object, ByVal e As EventArgs) Handles WebCombo1.SelectedIndexChanged
      Dim oTgn_Wkcd As TreeGridNode
      ' Index 2 changes no expansion and only recolours the root and its children.
      If WebCombo1.SelectedIndex = 2 Then
         SetNodesTextColorToNormal(tgv_Taxonomy.Nodes(0), True)
         For Each oTgn_Wkcd In tgv_Taxonomy.Nodes(0).Nodes
            SetNodesTextColorToNormal(oTgn_Wkcd, True)
         Next
      ElseIf WebCombo1.SelectedIndex = 1 Then
         SetNodesTextColorToNormal(tgv_Taxonomy.Nodes(0), True)
         tgv_Taxonomy.Nodes(0).Expand()
         For Each oTgn_Wkcd In tgv_Taxonomy.Nodes(0).Nodes
            ' Val gives 0 for a non-numeric tag instead of throwing.
            If IsNodeChecked(CInt(Val(oTgn_Wkcd.Tag(0)))) Then
               SetNodesTextColorToNormal(oTgn_Wkcd, True)
            Else
               oTgn_Wkcd.Collapse()
               SetNodesTextColorToNormal(oTgn_Wkcd, True)
            End If
         Next
      ElseIf WebCombo1.SelectedIndex = 0 Then
         ' Index 0 collapses children whose own flag, or nearest non-blank ancestor flag, contains
         ' "_Period".
         SetNodesTextColorToNormal(tgv_Taxonomy.Nodes(0), True)
         tgv_Taxonomy.Nodes(0).Expand()
         For Each oTgn_Wkcd In tgv_Taxonomy.Nodes(0).Nodes
            If ShouldExpandNode(CInt(Val(oTgn_Wkcd.Tag(0)))) Then
               SetNodesTextColorToNormal(oTgn_Wkcd, True)
            Else
               oTgn_Wkcd.Collapse()
               SetNodesTextColorToNormal(oTgn_Wkcd, True)
            End If
         Next
      End If
   End Sub

End Class
