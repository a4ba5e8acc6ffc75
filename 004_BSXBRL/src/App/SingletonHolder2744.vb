Namespace Global.App
    Public NotInheritable Class SingletonHolder2744
        Public Shared Function ReadXml(dataSet As DataSet, path As Object) As XmlReadMode
            Return dataSet.ReadXml(CStr(path))
        End Function
    End Class
End Namespace
