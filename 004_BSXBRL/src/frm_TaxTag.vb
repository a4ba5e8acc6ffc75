''' <summary>
''' The tax tagging screen (CST tagging): shows the document sendoption hands over and keeps the rows
''' Frm_ShowDetailsTax writes into dt_SaveData, with Save_Flag set once they are to be saved.
''' </summary>
Public Class frm_TaxTag
    Inherits System.Windows.Forms.Form

    Friend WithEvents Spreadsheet As New DevExpress.XtraSpreadsheet.SpreadsheetControl With {.Dock = DockStyle.Fill}
    Public dt_SaveData As New DataTable
    Public Save_Flag As Boolean
    Public DocId As Integer

    Public Sub New()
        For Each col As String In New String() {"TaxAccountLinkID", "AssessmentYearID", "FootNote", "Amount", "IsEnter", "DescriptionTH"}
            dt_SaveData.Columns.Add(col)
        Next
        Me.Controls.Add(Spreadsheet)
    End Sub

    Public Sub sendoption(ByVal FilePath As String, ByVal DocId As Integer)
        Me.DocId = DocId
        Spreadsheet.LoadDocument(FilePath)
    End Sub
End Class
