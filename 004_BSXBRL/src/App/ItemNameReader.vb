Namespace Global.App
    Public NotInheritable Class ItemNameReader
        Public Shared Function GetName(item) As String
            ' The name is read by late binding, so any object with a Name property works.
            Return item.Name
        End Function
    End Class
End Namespace
