Namespace Global.App
    Public NotInheritable Class ReferenceValueReader
        Public Shared Function GetKey(entry)
            ' GetKey reads Key and GetValue reads Value, which fits pair entries such as
            ' DictionaryEntry.
            Return entry.Key
        End Function
        Public Shared Function GetValue(entry)
            Return entry.Value
        End Function
    End Class
End Namespace
