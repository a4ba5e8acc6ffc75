Namespace Global.App
    Public NotInheritable Class InstanceHolder009
        Public Shared Function GetItem(list, index)
            Return list(index)
        End Function
    End Class
End Namespace
