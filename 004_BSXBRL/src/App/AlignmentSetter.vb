Namespace Global.App
    Public NotInheritable Class AlignmentSetter
        Public Shared Sub Apply(style, align)
            ' Sets HAlign on the style object by late binding, without checking the value.
            style.HAlign = align
        End Sub
    End Class
End Namespace
