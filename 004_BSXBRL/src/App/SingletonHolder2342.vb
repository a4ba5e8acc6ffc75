Namespace Global.App
    Public NotInheritable Class SingletonHolder2342
        Public Shared Sub ExportSheet(spreadsheet As Object, fileName As Object, action As Object, format As Object)
            spreadsheet.Export(fileName, action, format)
        End Sub
    End Class
End Namespace
