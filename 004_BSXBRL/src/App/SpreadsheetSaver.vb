Namespace Global.App
    ''' <summary>
    ''' Save and SaveDocument both pass the stream and format unchanged to the spreadsheet's
    ''' SaveDocument. The overload is chosen at run time from the arguments' actual types.
    ''' </summary>
    Public NotInheritable Class SpreadsheetSaver
        Public Shared Sub Save(spreadsheet As Object, stream As Object, format As Object)
            spreadsheet.SaveDocument(stream, format)
        End Sub
        Public Shared Sub SaveDocument(spreadsheet As Object, stream As Object, format As Object)
            spreadsheet.SaveDocument(stream, format)
        End Sub
    End Class
End Namespace
