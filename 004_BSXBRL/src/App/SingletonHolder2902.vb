Namespace Global.App
    Public NotInheritable Class SingletonHolder2902
        Public Shared Function GetInnerText(element As Object) As String
            Return element.InnerText
        End Function
    End Class
End Namespace
