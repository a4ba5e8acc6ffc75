Namespace Global.App
    Public NotInheritable Class SheetExporter
        Public Shared Sub ExportSheet(spreadsheet As Object, fileName As Object, action As Object, format As Object)
            ' Passes the file name, action and format unchanged to the spreadsheet's own Export.
            spreadsheet.Export(fileName, action, format)
        End Sub
    End Class
End Namespace
