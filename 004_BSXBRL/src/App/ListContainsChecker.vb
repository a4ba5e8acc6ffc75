Namespace Global.App
    Public NotInheritable Class ListContainsChecker
        ''' <summary>
        ''' Membership is tested with Equals, not reference identity, for most list types.
        ''' </summary>
        Public Shared Function Contains(list, item) As Boolean
            Return list.Contains(item)
        End Function
    End Class
End Namespace
