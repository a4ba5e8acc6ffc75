Namespace Global.App
    Public NotInheritable Class DataColumnFactory
        Public Shared Function CreateColumn(name As Object) As DataColumn
            ' With no type given, the new column's DataType is String. The name passes through
            ' CStr.
            Return New DataColumn(CStr(name))
        End Function
    End Class
End Namespace
