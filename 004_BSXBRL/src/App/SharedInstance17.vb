Namespace Global.App
    Public NotInheritable Class SharedInstance17
        Public Shared Function ItemAt(items As Object, index As Object) As Object
            Return items(index)
        End Function
    End Class
End Namespace
