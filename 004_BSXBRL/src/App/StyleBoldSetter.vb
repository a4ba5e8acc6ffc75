Namespace Global.App
    ''' <summary>
    ''' Sets the style's Bold flag to the given value through late binding.
    ''' </summary>
    Public NotInheritable Class StyleBoldSetter
        Public Shared Sub Apply(style As Object, bold As Boolean)
            style.Bold = bold
        End Sub
    End Class
End Namespace
