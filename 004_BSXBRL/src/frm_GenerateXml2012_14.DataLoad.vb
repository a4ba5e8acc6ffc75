''' <summary>Members the data load and the tree load of the form call.</summary>
Partial Public Class frm_GenerateXml2012_14

    ' Keys LoadColumnIndexes puts into _columnIndexes; the code gives no value, so each is its own name.
    Private Const GenerateXmlTaxoMapIndexRwsIndxCol As String = "GenerateXmlTaxoMapIndexRwsIndxCol"
    Private Const GenerateXmlTaxoMapIndexFYCol As String = "GenerateXmlTaxoMapIndexFYCol"
    Private Const GenerateXmlTaxoMapIndexColumnCol As String = "GenerateXmlTaxoMapIndexColumnCol"
    Private Const GenerateXmlTaxoMapIndexColumn2Col As String = "GenerateXmlTaxoMapIndexColumn2Col"
    Private Const GenerateXmlTaxoMapIndexColumn3Col As String = "GenerateXmlTaxoMapIndexColumn3Col"
    Private Const GenerateXmlTaxoMapIndexColumn4Col As String = "GenerateXmlTaxoMapIndexColumn4Col"
    Private Const GenerateXmlTaxoMapIndexColumn5Col As String = "GenerateXmlTaxoMapIndexColumn5Col"
    Private Const GenerateXmlTaxoMapIndexColumn6Col As String = "GenerateXmlTaxoMapIndexColumn6Col"
    Private Const GenerateXmlTaxoMapIndexColumn7Col As String = "GenerateXmlTaxoMapIndexColumn7Col"
    Private Const GenerateXmlTaxoMapIndexColumn8Col As String = "GenerateXmlTaxoMapIndexColumn8Col"
    Private Const GenerateXmlTaxoMapIndexColumn9Col As String = "GenerateXmlTaxoMapIndexColumn9Col"
    Private Const GenerateXmlTaxoMapIndexColumn10Col As String = "GenerateXmlTaxoMapIndexColumn10Col"

    ' The hyperlink filters and model tables BuildTaxonomyNodes and GetGuiWsNo read: the code names
    ' no column or table, so each is its own name; the filters end as the callers append to them.
    Private Const conAddLink As String = "conAddLink="
    Private Const conTName As String = "conTName='"
    Private Function conTable(ByVal index As Integer) As String
        Return "conTable" & index
    End Function

    ''' <summary>After the tree is loaded, as the sibling generate forms end theirs: the progress
    ''' ends and the load flags are cleared.</summary>
    Private Sub Process_AfterDataLoad()
        SessionState.EndProgress()
        AppSettings.ShowHeaders = False
        AppSettings.ShowBorders = False
    End Sub

End Class
