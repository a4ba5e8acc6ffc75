Namespace Global.App
    Public NotInheritable Class KeyedValueSetter
        Public Shared Sub SetItem(table As Object, key As Object, value As Object)
            ' Indexer assignment adds a missing key or overwrites an existing one, so unlike Add
            ' it does not throw on a duplicate key.
            table(key) = value
        End Sub
    End Class
End Namespace
