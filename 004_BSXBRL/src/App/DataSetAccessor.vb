Namespace Global.App
    Public NotInheritable Class DataSetAccessor
        Public Shared Function GetTables(ds)
            ' Late-bound read of the set's table collection.
            Return ds.Tables
        End Function
    End Class
End Namespace
