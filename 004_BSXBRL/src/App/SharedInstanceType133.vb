Namespace Global.App
    Public NotInheritable Class SharedInstanceType133
        Public Shared Function GetText(element As Object) As String
            Return element.InnerText
        End Function
    End Class
End Namespace
