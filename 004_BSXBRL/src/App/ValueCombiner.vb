Namespace Global.App
    ''' <summary>The text of the sub-item at an index.</summary>
    Public NotInheritable Class ValueCombiner
        Public Shared Function GetSubItemText(subItems, index)
            Return subItems(index).Text
        End Function
    End Class
End Namespace
