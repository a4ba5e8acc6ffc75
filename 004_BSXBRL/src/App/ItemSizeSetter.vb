Namespace Global.App
    Public NotInheritable Class ItemSizeSetter
        Public Shared Sub Apply(item, size)
            ' Size is assigned as a whole value, so width and height change together.
            item.Size = size
        End Sub
    End Class
End Namespace
