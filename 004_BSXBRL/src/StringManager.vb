''' <summary>
''' Hands back the program's numbered strings. Its table is not part of the source: every number gives "".
''' </summary>
Public NotInheritable Class StringManager
    Public Shared Function GetString(ByVal id As Integer) As String
        Return ""
    End Function
End Class
