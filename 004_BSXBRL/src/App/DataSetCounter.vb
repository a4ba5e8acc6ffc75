Namespace Global.App
    Public NotInheritable Class DataSetCounter
        Public Shared Function Count(tables) As Integer
            ' Late-bound count of the collection passed in, for example a DataSet's Tables.
            Return tables.Count
        End Function
    End Class
End Namespace
