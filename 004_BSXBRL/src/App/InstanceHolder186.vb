Namespace Global.App
    Public NotInheritable Class InstanceHolder186
        Public Shared Function GetKeys(table) As ICollection
            Return table.Keys
        End Function
    End Class
End Namespace
