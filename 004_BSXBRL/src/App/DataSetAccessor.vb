Namespace Global.App
    Public NotInheritable Class DataSetAccessor
        Public Shared Function Current(ds)
            Return ds.Tables
        End Function
    End Class
End Namespace
