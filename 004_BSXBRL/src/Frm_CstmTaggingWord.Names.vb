Imports AdvancedDataGridView

''' <summary>
''' Names and small steps Frm_CstmTaggingWord reads bare. The code shows no value for the cell and
''' field names of Frm_CstmTaggLoad: each is its own name.
''' </summary>
Partial Public Class Frm_CstmTaggingWord
    Private NotInheritable Class Frm_CstmTaggLoad
        Public Const iChildSrchCol As String = "iChildSrchCol"
        Public Const iRefElNme As String = "iRefElNme"
        Public Const sRfElNme As String = "sRfElNme"
        Public Const iChldSrchRow As String = "iChldSrchRow"
        Public Const iChildStPos As String = "iChildStPos"
        Public Const iSubsStPos As String = "iSubsStPos"
        Public Const iChildEndPos As String = "iChildEndPos"
        Public Const iSubsEndPos As String = "iSubsEndPos"
        Public Const iUnitCol As String = "iUnitCol"
        Public Const sUnitKey As String = "sUnitKey"
        Public Const iRefElId As String = "iRefElId"
        Public Const sCstElmr As String = "sCstElmr"
        Public Const iMulSelKey As String = "iMulSelKey"
        Public Const iCntxtDte As String = "iCntxtDte"
        Public Const iCntxtMem As String = "iCntxtMem"
    End Class

    ''' <summary>The folder the plan documents are written to and the connection is opened from.</summary>
    Private ReadOnly Property svRepName As String
        Get
            Return Application.StartupPath
        End Get
    End Property

    Private ReadOnly Property ReportFromPeriod As Date
        Get
            Return GxtGlobals.ReportFromPeriod
        End Get
    End Property

    Private ReadOnly Property ReportToPeriod As Date
        Get
            Return GxtGlobals.ReportToPeriod
        End Get
    End Property

    ''' <summary>The element nodes under a search node that has no search rows of its own.</summary>
    Private Sub PopulateTaxonomyNodes(ByVal node As TreeGridNode, ByVal parentId As Integer, ByVal table As DataTable, ByVal linkId As Integer, ByVal serialPrefix As String, ByVal extraInfo As String)
        AddTaggingNodes(node, parentId, table, linkId, 0, serialPrefix, extraInfo)
    End Sub

    Private Sub FillNodeBundle(ByVal node As TreeGridNode, ByVal bundle As TaxonomyNodeBundle)
        node.Tag = bundle
    End Sub

    Private Function CheckNullDble(ByVal value As Object) As Double
        Return CommonFunctions.CheckNullDble(value)
    End Function

    ''' <summary>The cell takes the ColNameToAssign value of the tagging row whose ColNameToRewrite holds the cell's value.</summary>
    Private Sub CalcGridMapping(ByVal map As CalcMappingBundle)
        Dim cell As DataGridViewCell = CType(map.Cell1, DataGridViewCell)
        For Each r As DataRow In _taggingTable.Rows
            If CStr(r(map.ColNameToRewrite)) = CStr(cell.Value) Then cell.Value = r(map.ColNameToAssign) : Return
        Next
    End Sub

    ''' <summary>Copies the calculation row's fields into the node's bundle.</summary>
    Private Sub SetValuesInDTree(ByVal ds As DataSet, ByVal calcRow As DataRow, ByVal node As TreeGridNode)
        If calcRow Is Nothing Then Return
        For Each c As DataColumn In calcRow.Table.Columns
            CType(node.Tag, TaxonomyNodeBundle).Item(c.ColumnName) = calcRow(c)
        Next
    End Sub

    Private Sub Cal_AcceptChanges(ByVal table As DataTable)
        table.AcceptChanges()
    End Sub

    Private Function MapLocationtocurrentmonitor(ByVal p As Point) As Size
        Dim area As Rectangle = Screen.FromControl(Me).WorkingArea
        Return New Size(area.X + p.X, area.Y + p.Y)
    End Function

    ''' <summary>The HTML on one line: its line breaks taken out.</summary>
    Private Function ReplaceString(ByVal text As String) As String
        Return text.Replace(vbCr, "").Replace(vbLf, "")
    End Function

    ''' <summary>The plan table is read whole: there is no where clause to set.</summary>
    Private Sub SetWhereClause(ByVal kind As Integer, ByVal id As Integer)
    End Sub

    Private Sub ClearMHtmlEditorName()
        HtmlEditor1.DocumentHtml = ""
    End Sub

    Private Sub EnableDisableEditNew(ByVal sheet As DevExpress.XtraSpreadsheet.SpreadsheetControl, ByVal enable As Boolean)
        sheet.ReadOnly = Not enable
    End Sub
End Class
