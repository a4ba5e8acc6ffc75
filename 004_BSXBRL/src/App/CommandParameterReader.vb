Namespace Global.App
    Public NotInheritable Class CommandParameterReader
        ''' <summary>
        ''' Looks up one parameter through the collection's default property, so the collection
        ''' decides whether name is a name or a position. GetItem is identical.
        ''' </summary>
        Public Shared Function GetParameter(params, name)
            Return params(name)
        End Function
        Public Shared Function GetItem(params, name)
            Return params(name)
        End Function
    End Class
End Namespace
