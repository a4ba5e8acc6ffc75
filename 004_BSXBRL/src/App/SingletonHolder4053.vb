Namespace Global.App
    Public NotInheritable Class SingletonHolder4053
        Public Shared Sub SetInnerText(element As Object, text As Object)
            element.InnerText = text
        End Sub
    End Class
End Namespace
