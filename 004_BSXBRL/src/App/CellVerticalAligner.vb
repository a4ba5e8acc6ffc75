Namespace Global.App
    Public NotInheritable Class CellVerticalAligner
        ''' <summary>
        ''' SetVerticalAlign and Apply both write VAlign on the style object.
        ''' </summary>
        Public Shared Sub SetVerticalAlign(style As Object, alignment As Object)
            style.VAlign = alignment
        End Sub
        Public Shared Sub Apply(style As Object, alignment As Object)
            style.VAlign = alignment
        End Sub
    End Class
End Namespace
