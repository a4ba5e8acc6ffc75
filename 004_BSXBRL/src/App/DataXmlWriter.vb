Namespace Global.App
    Public NotInheritable Class DataXmlWriter
        Public Shared Sub WriteData(data As Object, path As Object)
            ' Late-bound WriteXml; it overwrites any file already at the path.
            data.WriteXml(CStr(path))
        End Sub
    End Class
End Namespace
