Namespace Global.App
    Public NotInheritable Class MenuItemFindUtil
        Public Shared Function Find(items, name)
            ' A ToolStrip item collection's string indexer matches on Name and returns Nothing
            ' when there is no match.
            Return items(name)
        End Function
    End Class
End Namespace
