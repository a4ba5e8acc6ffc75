Namespace Global.App
    Public NotInheritable Class SchemaReader
        ''' <summary>
        ''' GetColumns and ColumnsOf both return the Columns member of the table they are given,
        ''' looked up at run time.
        ''' </summary>
        Public Shared Function GetColumns(table As Object) As Object
            Return table.Columns
        End Function
        Public Shared Function ColumnsOf(table As Object) As Object
            Return table.Columns
        End Function
    End Class
End Namespace
