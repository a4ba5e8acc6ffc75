Namespace Global.App
    Public NotInheritable Class IndexGetter
        ''' <summary>
        ''' The parameters are untyped, so items(index) binds late to whatever default indexer or
        ''' array element the runtime object has.
        ''' </summary>
        Public Shared Function GetAt(items, index)
            Return items(index)
        End Function
    End Class
End Namespace
