Namespace Global.App
    Public NotInheritable Class InstanceHolder069
        Public Shared Function ContainsPosition(range, position) As Boolean
            Return range.Contains(position)
        End Function
    End Class
End Namespace
