Namespace Global.App
    ''' <summary>
    ''' Sets the start info's FileName to the value converted with CStr.
    ''' </summary>
    Public NotInheritable Class StartInfoFileNameSetter
        Public Shared Sub SetFileName(info As ProcessStartInfo, fileName As Object)
            info.FileName = CStr(fileName)
        End Sub
    End Class
End Namespace
