Namespace Global.App
    Public NotInheritable Class HeaderTextAlignSetter
        Public Shared Sub SetTextAlign(header As Object, alignment As HorizontalAlignment)
            ' Aligns only the header's caption text, for example Left, Center or Right.
            header.TextAlign = alignment
        End Sub
    End Class
End Namespace
