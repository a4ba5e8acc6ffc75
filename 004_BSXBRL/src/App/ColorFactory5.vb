Namespace Global.App
    Public NotInheritable Class ColorFactory5
        Public Shared Function FromColor(color) As Integer
            ' Unboxes to Color, then returns its OLE integer; both methods do the same, and a
            ' non-Color argument fails the cast.
            Return ColorTranslator.ToOle(CType(color, Color))
        End Function
        Public Shared Function ToOle(color) As Integer
            Return ColorTranslator.ToOle(CType(color, Color))
        End Function
    End Class
End Namespace
