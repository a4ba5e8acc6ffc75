Namespace Global.App
    Public NotInheritable Class SingletonHolder316
        Public Shared Sub Show(toolTip As Object, text As Object, window As Object, location As Object)
            toolTip.Show(text, window, location)
        End Sub
        Public Shared Sub xkp(toolTip As Object, text As Object, window As Object, location As Object)
            toolTip.Show(text, window, location)
        End Sub
    End Class
End Namespace
