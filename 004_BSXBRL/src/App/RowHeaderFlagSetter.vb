Namespace Global.App
    Public NotInheritable Class RowHeaderFlagSetter
        Public Shared Sub SetAutoHeight(header As Object, value As Boolean)
            ' Sets IsAutoHeight. SetVisible below sets IsVisible on the same header object.
            header.IsAutoHeight = value
        End Sub
        Public Shared Sub SetVisible(header As Object, value As Boolean)
            header.IsVisible = value
        End Sub
    End Class
End Namespace
