Namespace Global.App
    Public NotInheritable Class RangeVerticalAligner
        Public Shared Sub SetVerticalAlign(style, align)
            style.VAlign = align
        End Sub
        Public Shared Sub Apply(style, align)
            style.VAlign = align
        End Sub
    End Class
End Namespace
