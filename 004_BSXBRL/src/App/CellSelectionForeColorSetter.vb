Namespace Global.App
    Public NotInheritable Class CellSelectionForeColorSetter
        ''' <summary>
        ''' Sets SelectionForeColor on a style object, resolved at run time.
        ''' </summary>
        Public Shared Sub Apply(style, color)
            style.SelectionForeColor = color
        End Sub
    End Class
End Namespace
