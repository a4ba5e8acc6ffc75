Namespace Global.App
    Public NotInheritable Class ButtonAlignSetter
        ''' <summary>
        ''' SetImageAlign and Apply both set ImageAlign, which places the image within the button,
        ''' through late binding.
        ''' </summary>
        Public Shared Sub SetImageAlign(button, align)
            button.ImageAlign = align
        End Sub
        Public Shared Sub Apply(button, align)
            button.ImageAlign = align
        End Sub
    End Class
End Namespace
