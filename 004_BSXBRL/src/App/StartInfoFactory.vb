Namespace Global.App
    ''' <summary>
    ''' Builds a ProcessStartInfo whose FileName is the given value converted with CStr.
    ''' </summary>
    Public NotInheritable Class StartInfoFactory
        Public Shared Function CreateStartInfo(fileName As Object) As ProcessStartInfo
            Return New ProcessStartInfo(CStr(fileName))
        End Function
    End Class
End Namespace
