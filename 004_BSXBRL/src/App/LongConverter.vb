Namespace Global.App
    Public NotInheritable Class LongConverter
        Public Shared Function ToLong(value As Object) As Long
            ' CLng rounds halves to even like CInt. Nothing becomes 0.
            Return CLng(value)
        End Function
    End Class
End Namespace
