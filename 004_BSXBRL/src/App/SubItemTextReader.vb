Namespace Global.App
    ''' <summary>The text of the sub-item at an index.</summary>
    Public NotInheritable Class SubItemTextReader
        Public Shared Function GetSubItemText(subItems, index)
            Return subItems(index).Text
        End Function
    End Class
End Namespace
