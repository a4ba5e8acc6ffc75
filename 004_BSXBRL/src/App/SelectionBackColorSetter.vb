Namespace Global.App
    Public NotInheritable Class SelectionBackColorSetter
        ''' <summary>
        ''' Assigns the colour to the style's SelectionBackColor member at run time.
        ''' </summary>
        Public Shared Sub Apply(style As Object, color As Object)
            style.SelectionBackColor = color
        End Sub
    End Class
End Namespace
