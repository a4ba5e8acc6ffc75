Namespace Global.App
    Public NotInheritable Class TextConverter
        ''' <summary>
        ''' Trims spaces from both ends and keeps inner spaces and case.
        ''' </summary>
        Public Shared Function Normalize(s) As String
            Return Trim(CStr(s))
        End Function
    End Class
End Namespace
