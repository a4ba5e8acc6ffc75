Namespace Global.App
    ''' <summary>Hands back an instance from a table that is not part of the source: the empty value (Nothing).</summary>
    Public NotInheritable Class FormInstanceProvider
        Public Shared Function GetInstance() As Object
            Return Nothing
        End Function
    End Class
End Namespace
