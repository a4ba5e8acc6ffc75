Namespace Global.App
    Public NotInheritable Class VerticalAlignSetter
        Public Shared Sub SetAlignment(range, alignment)
            ' The alignment passes through unchecked, so it must be a value the range accepts;
            ' SetVerticalAlignment is identical.
            range.VerticalAlignment = alignment
        End Sub
        Public Shared Sub SetVerticalAlignment(range, alignment)
            range.VerticalAlignment = alignment
        End Sub
    End Class
End Namespace
