Namespace Global.App
    Public NotInheritable Class NodeItemTypeReader
        ''' <summary>
        ''' Late-bound read of ItemType, returned without conversion.
        ''' </summary>
        Public Shared Function GetItemType(node As Object) As Object
            Return node.ItemType
        End Function
    End Class
End Namespace
