Namespace Global.App
    Public NotInheritable Class CellAlignmentFactory
        Public Shared Sub Apply(style, alignment)
            style.Alignment = alignment
        End Sub
    End Class
End Namespace
