Namespace Global.App
    Public NotInheritable Class ArrayAccess
        ''' <summary>
        ''' GetItem and GetValue both index items by late binding. An index the collection cannot
        ''' resolve raises that collection's own error.
        ''' </summary>
        Public Shared Function GetItem(items, index)
            Return items(index)
        End Function
        Public Shared Function GetValue(items, index)
            Return items(index)
        End Function
    End Class
End Namespace
