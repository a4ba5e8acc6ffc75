Namespace Global.App
    Public NotInheritable Class DropDownTagSetter
        ''' <summary>
        ''' Stores any value in the item's Tag, set late-bound at run time.
        ''' </summary>
        Public Shared Sub SetTag(item As Object, value As Object)
            item.Tag = value
        End Sub
    End Class
End Namespace
