Namespace Global.App
    Public NotInheritable Class ControlWidth
        ''' <summary>
        ''' Width in pixels, read late-bound and converted to Integer.
        ''' </summary>
        Public Shared Function GetWidth(control) As Integer
            Return control.Width
        End Function
        ''' <summary>
        ''' Same read as GetWidth; a form's Width counts its border.
        ''' </summary>
        Public Shared Function GetFormWidth(control) As Integer
            Return control.Width
        End Function
        ''' <summary>
        ''' Same read as GetWidth.
        ''' </summary>
        Public Shared Function Measure(control) As Integer
            Return control.Width
        End Function
    End Class
End Namespace
