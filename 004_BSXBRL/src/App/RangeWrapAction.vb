Namespace Global.App
    Public NotInheritable Class RangeWrapAction
        Public Shared Sub Apply(range, wrap)
            range.WrapText = wrap
        End Sub
        Public Shared Sub SetWrapText(range, wrap)
            range.WrapText = wrap
        End Sub
        Public Shared Sub SetWrap(range, wrap)
            range.WrapText = wrap
        End Sub
    End Class
End Namespace
