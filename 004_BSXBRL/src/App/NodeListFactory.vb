Namespace Global.App
    Public NotInheritable Class NodeListFactory
        Public Shared Function Create() As ArrayList
            Return New ArrayList()
        End Function
    End Class
End Namespace
