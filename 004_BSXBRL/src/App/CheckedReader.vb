Namespace Global.App
    Public NotInheritable Class CheckedReader
        ''' <summary>
        ''' Reads Checked from any control exposing it, converted to Boolean.
        ''' </summary>
        Public Shared Function IsChecked(control) As Boolean
            Return control.Checked
        End Function
    End Class
End Namespace
