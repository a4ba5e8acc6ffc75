Namespace Global.App
    Public NotInheritable Class SingletonHolder0522
        Public Shared Sub WriteData(data As Object, path As Object)
            data.WriteXml(CStr(path))
        End Sub
    End Class
End Namespace
