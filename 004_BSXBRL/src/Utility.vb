''' <summary>Closes a form the way its close button does.</summary>
Public NotInheritable Class Utility
    Public Shared Sub FormClose(ByVal form As Form)
        form.Close()
    End Sub
End Class
