Namespace Global.App
    Public NotInheritable Class FontApplier
        ''' <summary>
        ''' SetColor, Apply, ApplyColor and Invoke all set the font's Color; ApplyName and SetName
        ''' both set its Name. All six work late-bound on whatever font object is passed in.
        ''' </summary>
        Public Shared Sub SetColor(font, color)
            font.Color = color
        End Sub
        Public Shared Sub Apply(font, color)
            font.Color = color
        End Sub
        Public Shared Sub ApplyColor(font, color)
            font.Color = color
        End Sub
        Public Shared Sub Invoke(font, color)
            font.Color = color
        End Sub
        Public Shared Sub ApplyName(font, name)
            font.Name = name
        End Sub
        Public Shared Sub SetName(font, name)
            font.Name = name
        End Sub
    End Class
End Namespace
