''' <summary>
''' Opening a stored document in frm_Doc's editors: the rich-text editor for a Word document, the
''' spreadsheet for a workbook, and naming the viewer's sheet. The sheet password is a text the
''' code does not show.
''' </summary>
Public Module DocumentOpeners
    Public sheetpass As String = ""

    ''' <summary>Makes the editor ready for a document: editable.</summary>
    Public Sub zInitWrd1(ByVal editor As DevExpress.XtraRichEdit.RichEditControl)
        editor.ReadOnly = False
    End Sub

    Public Function JustOpenWrd(ByVal editor As DevExpress.XtraRichEdit.RichEditControl, ByVal path As String) As Boolean
        editor.LoadDocument(path)
        Return True
    End Function

    ''' <summary>Makes the spreadsheet ready for a workbook: editable.</summary>
    Public Sub zInitXls1(ByVal sheet As DevExpress.XtraSpreadsheet.SpreadsheetControl)
        sheet.ReadOnly = False
    End Sub

    ''' <summary>Loads the workbook and returns its sheet names.</summary>
    Public Function JustOpenXls(ByVal sheet As DevExpress.XtraSpreadsheet.SpreadsheetControl, ByVal path As String) As String()
        sheet.Document.LoadDocument(path)
        Dim names As New List(Of String)
        For i As Integer = 0 To sheet.Document.Worksheets.Count - 1
            names.Add(sheet.Document.Worksheets(i).Name)
        Next
        Return names.ToArray()
    End Function

    Public Function zGetWorksheetObj(ByVal grid As unvell.ReoGrid.ReoGridControl, ByVal name As String) As unvell.ReoGrid.Worksheet
        Return grid.Worksheets(name)
    End Function
End Module
