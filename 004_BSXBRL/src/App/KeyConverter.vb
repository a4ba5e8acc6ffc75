Namespace Global.App
    Public NotInheritable Class KeyConverter
        ''' <summary>
        ''' Uses the same CStr conversion as the other text helpers, so numeric keys become
        ''' culture-formatted strings.
        ''' </summary>
        Public Shared Function ToKey(o) As String
            Return CStr(o)
        End Function
    End Class
End Namespace
