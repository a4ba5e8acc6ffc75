Namespace Global.App
    ''' <summary>
    ''' SetColor, Apply, SetValue and ApplyColor all assign the style's BackColor, and SetImage and
    ''' SetIcon both assign the target's Image. Within each group the methods are interchangeable.
    ''' Every assignment is late-bound, so a target lacking the property raises
    ''' MissingMemberException at run time.
    ''' </summary>
    Public NotInheritable Class StyleAppearanceSetter
        Public Shared Sub SetColor(style As Object, color As Object)
            style.BackColor = color
        End Sub
        Public Shared Sub Apply(style As Object, color As Object)
            style.BackColor = color
        End Sub
        Public Shared Sub SetValue(style As Object, color As Object)
            style.BackColor = color
        End Sub
        Public Shared Sub SetImage(target As Object, image As Object)
            target.Image = image
        End Sub
        Public Shared Sub SetIcon(target As Object, image As Object)
            target.Image = image
        End Sub
        Public Shared Sub ApplyColor(style As Object, color As Object)
            style.BackColor = color
        End Sub
    End Class
End Namespace
