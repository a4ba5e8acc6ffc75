Namespace Global.App
    Public NotInheritable Class ConnectionCache
        ''' <summary>
        ''' A shared string that Store writes, so the last call wins.
        ''' </summary>
        Public Shared Value As String
        Public Shared Sub Store(text)
            Value = CStr(text)
        End Sub
    End Class
End Namespace
