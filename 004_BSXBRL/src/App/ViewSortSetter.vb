Namespace Global.App
    Public NotInheritable Class ViewSortSetter
        Public Shared Sub SetSort(view As Object, sort As Object)
            ' Sort takes column names with ASC or DESC, such as "Name DESC".
            view.Sort = sort
        End Sub
    End Class
End Namespace
