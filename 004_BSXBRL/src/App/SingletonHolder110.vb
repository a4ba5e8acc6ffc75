Namespace Global.App
    Public NotInheritable Class SingletonHolder110
        Public Shared Sub SetTextAlign(header As Object, alignment As HorizontalAlignment)
            header.TextAlign = alignment
        End Sub
    End Class
End Namespace
