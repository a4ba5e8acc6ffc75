Namespace Global.App
    Public NotInheritable Class SingletonHolder423
        Public Shared Function GetName(family As FontFamily) As String
            Return family.Name
        End Function
    End Class
End Namespace
