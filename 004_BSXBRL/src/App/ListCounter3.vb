Namespace Global.App
    Public NotInheritable Class ListCounter3
        Public Shared Function Count(items) As Integer
            ' Counts by enumerating any IEnumerable, so it works without a Count property, and the
            ' string "abc" counts 3. Other objects throw InvalidCastException.
            Return System.Linq.Enumerable.Count(System.Linq.Enumerable.Cast(Of Object)(CType(items, IEnumerable)))
        End Function
        Public Shared Function GetCount(items) As Integer
            ' Delegates to Count.
            Return Count(items)
        End Function
    End Class
End Namespace
