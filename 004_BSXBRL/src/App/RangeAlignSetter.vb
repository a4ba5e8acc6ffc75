Namespace Global.App
    Public NotInheritable Class RangeAlignSetter
        ''' <summary>
        ''' The first argument is a style object, not a range. HAlign is assigned through late
        ''' binding.
        ''' </summary>
        Public Shared Sub SetHorizontalAlign(style, align)
            style.HAlign = align
        End Sub
    End Class
End Namespace
