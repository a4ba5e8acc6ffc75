Namespace Global.App
    Public NotInheritable Class ViewFactory
        Public Shared Function Create() As DataView
            ' The new view has no Table and shows no rows until one is set.
            Return New DataView()
        End Function
    End Class
End Namespace
