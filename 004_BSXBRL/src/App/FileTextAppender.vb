Namespace Global.App
    Public NotInheritable Class FileTextAppender
        ''' <summary>
        ''' Appends text to the file, creating the file first when it does not exist.
        ''' </summary>
        Public Shared Sub AppendText(path As Object, text As Object)
            IO.File.AppendAllText(CStr(path), CStr(text))
        End Sub
    End Class
End Namespace
