Namespace Global.App
    Public NotInheritable Class SingletonHolder1693
        Public Shared Sub Clear(dataSet As Object)
            dataSet.Clear()
        End Sub
    End Class
End Namespace
