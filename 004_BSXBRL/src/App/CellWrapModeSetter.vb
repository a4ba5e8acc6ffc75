Namespace Global.App
    Public NotInheritable Class CellWrapModeSetter
        ''' <summary>
        ''' Sets WrapMode on the style object passed in.
        ''' </summary>
        Public Shared Sub Apply(style, mode)
            style.WrapMode = mode
        End Sub
    End Class
End Namespace
