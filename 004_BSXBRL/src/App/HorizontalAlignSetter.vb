Namespace Global.App
    Public NotInheritable Class HorizontalAlignSetter
        Public Shared Sub SetHorizontalAlign(style As Object, alignment As Object)
            ' Writes HAlign on a style, unlike HorizontalAlignmentSetter, which writes
            ' HorizontalAlignment on a range.
            style.HAlign = alignment
        End Sub
    End Class
End Namespace
