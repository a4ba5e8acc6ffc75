Namespace Global.App
    Public NotInheritable Class FileContentReader
        ''' <summary>
        ''' Reads from the reader's current position to the end and returns it as a String.
        ''' </summary>
        Public Shared Function ReadToEnd(reader) As String
            Return reader.ReadToEnd()
        End Function
    End Class
End Namespace
