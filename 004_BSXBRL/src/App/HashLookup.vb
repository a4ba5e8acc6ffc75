Namespace Global.App
    Public NotInheritable Class HashLookup
        Public Shared Function GetValue(table, key)
            ' On a Hashtable, a missing key yields Nothing rather than throwing.
            Return table(key)
        End Function
    End Class
End Namespace
