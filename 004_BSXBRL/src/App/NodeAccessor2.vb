Namespace Global.App
    Public NotInheritable Class NodeAccessor2
        ''' <summary>
        ''' All four methods do the same thing: they index list through its default property and
        ''' return the item untyped. An out-of-range index fails however that list handles it.
        ''' </summary>
        Public Shared Function ItemAt(list, index)
            Return list(index)
        End Function
        Public Shared Function GetItem(list, index)
            Return list(index)
        End Function
        Public Shared Function GetNodeText(list, index)
            Return list(index)
        End Function
        Public Shared Function Item(list, index)
            Return list(index)
        End Function
    End Class
End Namespace
