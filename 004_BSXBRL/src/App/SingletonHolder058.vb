Namespace Global.App
    Public NotInheritable Class SingletonHolder058
        Public Shared Sub SetAlignment(range As Object, alignment As Object)
            range.HorizontalAlignment = alignment
        End Sub
        Public Shared Sub SetHorizontalAlignment(range As Object, alignment As Object)
            range.HorizontalAlignment = alignment
        End Sub
    End Class
End Namespace
