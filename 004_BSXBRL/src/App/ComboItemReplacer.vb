Namespace Global.App
    Public NotInheritable Class ComboItemReplacer
        ''' <summary>
        ''' Replaces the entry at index through the collection's default property, resolved at run
        ''' time.
        ''' </summary>
        Public Shared Sub SetComboValue(items, index, value)
            items(index) = value
        End Sub
    End Class
End Namespace
