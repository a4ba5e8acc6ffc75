Namespace Global.App
    Public NotInheritable Class DictionaryEntryReader
        Public Shared Function GetValue(entry)
            ' Late-bound, so it works with both DictionaryEntry and KeyValuePair, which both
            ' expose Key and Value.
            Return entry.Value
        End Function
        Public Shared Function Read(entry)
            ' Same as GetValue.
            Return entry.Value
        End Function
        Public Shared Function GetKey(entry)
            ' The key from the same kind of entry.
            Return entry.Key
        End Function
    End Class
End Namespace
