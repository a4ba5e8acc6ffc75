Namespace Global.App
    Public NotInheritable Class FontSourceReader
        ''' <summary>
        ''' Returns the event argument's Font late-bound, converted to Font at run time.
        ''' </summary>
        Public Shared Function GetFont(e) As Font
            Return e.Font
        End Function
    End Class
End Namespace
