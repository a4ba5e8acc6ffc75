Namespace Global.App
    Public NotInheritable Class DataSetFactory
        Public Shared Function Create() As DataSet
            ' An empty set with no tables, filled later by code such as DataSetXmlReader.ReadXml.
            Return New DataSet()
        End Function
        Public Shared Function CreateDataSet() As DataSet
            ' Same as Create.
            Return New DataSet()
        End Function
    End Class
End Namespace
