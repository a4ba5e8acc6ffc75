Namespace Global.App
    Public NotInheritable Class InstanceHolder190
        Public Shared Sub SetComboValue(items, index, value)
            items(index) = value
        End Sub
    End Class
End Namespace
