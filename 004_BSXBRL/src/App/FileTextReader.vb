Namespace Global.App
    Public NotInheritable Class FileTextReader
        ''' <summary>
        ''' ReadText and ReadAll both return the whole file as one String. Each opens and closes the
        ''' file within the call.
        ''' </summary>
        Public Shared Function ReadText(path As Object) As String
            Return IO.File.ReadAllText(CStr(path))
        End Function
        Public Shared Function ReadAll(path As Object) As String
            Return IO.File.ReadAllText(CStr(path))
        End Function
    End Class
End Namespace
