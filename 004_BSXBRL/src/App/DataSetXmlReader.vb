Namespace Global.App
    Public NotInheritable Class DataSetXmlReader
        Public Shared Function ReadXml(dataSet As DataSet, path As Object) As XmlReadMode
            ' Returns the XmlReadMode actually used. When the file carries no schema, tables and
            ' columns are inferred from its elements.
            Return dataSet.ReadXml(CStr(path))
        End Function
    End Class
End Namespace
