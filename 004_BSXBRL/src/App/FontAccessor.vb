Namespace Global.App
    Public NotInheritable Class FontAccessor
        ''' <summary>
        ''' Returns the range's Font object late-bound, without converting it.
        ''' </summary>
        Public Shared Function GetFont(range)
            Return range.Font
        End Function
    End Class
End Namespace
