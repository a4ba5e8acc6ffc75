Namespace Global.App
    Public NotInheritable Class BooleanCaster
        Public Shared Function ToBoolean(value As Object) As Boolean
            ' Same conversion as BoolCaster.ToBoolean; Nothing converts to False.
            Return CBool(value)
        End Function
    End Class
End Namespace
