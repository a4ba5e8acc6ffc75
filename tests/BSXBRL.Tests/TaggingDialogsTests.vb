Imports System.Windows.Forms
Imports AdvancedDataGridView
Imports BSXBRL
Imports Xunit

''' <summary>Tagging dialogs, vouchers and element search (issue 13).</summary>
Public Class TaggingDialogsTests
    ' A consolidation node under the namespace separator row: Tag(0) its type, Tag(1) its branch.
    Private Shared Function ConsolidationNode(ByVal grid As TreeGridView, ByVal type As String) As TreeGridNode
        grid.Columns.Add(New TreeGridColumn With {.Name = "Element"})
        grid.Columns.Add(New DataGridViewTextBoxColumn With {.Name = "ConceptHead"})
        Dim root As TreeGridNode = grid.Nodes.Add("conNameSpaceSeparatorTag", "")
        Dim nd As TreeGridNode = root.Nodes.Add("Sales", "C1")
        nd.Tag = New ArrayList From {type, 7}
        root.Expand()
        Return nd
    End Function

    Private Shared Function ConsolidationData() As DataSet
        Dim ds As New DataSet
        Dim members As DataTable = ds.Tables.Add("tblConsolidationMember")
        For Each c In {"ConceptCode", "BranchName", "Value"}
            members.Columns.Add(c)
        Next
        members.Columns.Add("ProjNum", GetType(Integer))
        members.Columns.Add("DateIndex", GetType(Double))
        members.Rows.Add("C1", "North", "100", 7, 2020)
        members.Rows.Add("C1", "South", "900", 8, 2020)
        Dim matrix As DataTable = ds.Tables.Add("tblMatrix")
        For Each c In {"BranchName", "conScenario", "SegmentId", "conProvisionalNonProvisional", "Value"}
            matrix.Columns.Add(c)
        Next
        matrix.Columns.Add("EndDate", GetType(Double))
        matrix.Rows.Add("North", "Previous", "S1", "", "40", 2020)
        matrix.Rows.Add("North", "Current", "S2", "", "25", 2020)
        matrix.Rows.Add("Seg A", "", "S1", "Pre", "0", 2019)
        matrix.Rows.Add("Seg B", "", "S2", "Post", "0", 2019)
        Return ds
    End Function

    Private Shared Function GridValues(ByVal f As Form, ByVal name As String) As List(Of String)
        Dim grid = CType(f.Controls.Find(name, True)(0), DataGridView)
        Return grid.Rows.Cast(Of DataGridViewRow)().Where(Function(r) Not r.IsNewRow).
            Select(Function(r) CStr(r.Cells(0).Value) & "=" & CStr(r.Cells(1).Value)).ToList()
    End Function

    <Fact>
    Public Sub ConsolidationDetailsListTheBranchAndItsAdjustments()
        Dim f As New Frm_ShowDetailsConsolidation()
        f.SendOption(ConsolidationData(), ConsolidationNode(New TreeGridView, "Other"), 2020)
        Assert.Equal({"North=100"}, GridValues(f, "dgv_Detail"))
        Assert.Equal({"Seg A=-40", "Seg B=-25"}, GridValues(f, "grd_AdjstmntEntries"))
    End Sub

    <Fact>
    Public Sub RedeemableKeepsThePreviousSignAndNegatesTheCurrent()
        Dim f As New Frm_ShowDetailsConsolidation()
        f.SendOption(ConsolidationData(), ConsolidationNode(New TreeGridView, "Redeemable"), 2020)
        Assert.Equal({"Seg A=40", "Seg B=-25"}, GridValues(f, "grd_AdjstmntEntries"))
    End Sub
End Class
