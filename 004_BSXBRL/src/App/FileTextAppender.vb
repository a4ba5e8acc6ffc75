Namespace Global.App
    Public NotInheritable Class FileTextAppender
        Public Shared Sub WriteText(path As Object, text As Object)
            IO.File.AppendAllText(CStr(path), CStr(text))
        End Sub
    End Class
End Namespace
