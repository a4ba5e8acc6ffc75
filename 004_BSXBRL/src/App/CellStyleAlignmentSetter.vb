Namespace Global.App
    Public NotInheritable Class CellStyleAlignmentSetter
        ''' <summary>
        ''' Writes Alignment on a style object via late binding.
        ''' </summary>
        Public Shared Sub Apply(style, alignment)
            style.Alignment = alignment
        End Sub
    End Class
End Namespace
