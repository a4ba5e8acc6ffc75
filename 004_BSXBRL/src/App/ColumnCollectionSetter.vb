Namespace Global.App
    Public NotInheritable Class ColumnCollectionSetter
        ''' <summary>
        ''' Same AddRange call as ColumnArrayAdder.
        ''' </summary>
        Public Shared Sub AddRange(columns, items)
            columns.AddRange(items)
        End Sub
    End Class
End Namespace
