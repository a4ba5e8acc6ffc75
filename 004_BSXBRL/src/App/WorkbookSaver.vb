Namespace Global.App
    Public NotInheritable Class WorkbookSaver
        ''' <summary>Writes the spreadsheet's workbook to the file at path.</summary>
        Public Shared Sub Save(sheet, path)
            sheet.Export(path)
        End Sub
    End Class
End Namespace
