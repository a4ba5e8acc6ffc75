Namespace Global.App
    Public NotInheritable Class ComboItemsProvider
        ''' <summary>
        ''' Returns combo.Items as Object, resolved at run time on any object that has an Items
        ''' member.
        ''' </summary>
        Public Shared Function GetItems(combo)
            Return combo.Items
        End Function
    End Class
End Namespace
