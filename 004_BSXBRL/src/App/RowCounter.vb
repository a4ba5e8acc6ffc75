Namespace Global.App
    Public NotInheritable Class RowCounter
        ''' <summary>
        ''' Count, GetCount, CountTables, CountRows and CountOf all return the same Count, converted
        ''' to Integer, whatever their names say.
        ''' </summary>
        Public Shared Function Count(items) As Integer
            Return items.Count
        End Function
        Public Shared Function GetCount(items) As Integer
            Return items.Count
        End Function
        Public Shared Function CountTables(items) As Integer
            Return items.Count
        End Function
        Public Shared Function CountRows(items) As Integer
            Return items.Count
        End Function
        Public Shared Function CountOf(items) As Integer
            Return items.Count
        End Function
    End Class
End Namespace
