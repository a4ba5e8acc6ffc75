Namespace Global.App
    Public NotInheritable Class AlignmentProvider
        ''' <summary>
        ''' Both methods return the range argument unchanged. No alignment object is looked up.
        ''' </summary>
        Public Shared Function GetTarget(range)
            Return range
        End Function
        Public Shared Function GetAlignTarget(range)
            Return range
        End Function
    End Class
End Namespace
