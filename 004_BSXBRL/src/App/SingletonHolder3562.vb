Namespace Global.App
    Public NotInheritable Class SingletonHolder3562
        Public Shared Function GetDocument(browser As Object) As Object
            Return browser.Document
        End Function
    End Class
End Namespace
