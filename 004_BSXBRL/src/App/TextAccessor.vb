Namespace Global.App
    Public NotInheritable Class TextAccessor
        Public Shared Function [Get](control) As String
            Return control.Text
        End Function
    End Class
End Namespace
