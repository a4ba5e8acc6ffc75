Namespace Global.App
    Public NotInheritable Class ProcessStartInfoReader
        Public Shared Function GetStartInfo(process As Object) As ProcessStartInfo
            ' Returns the process's StartInfo through late binding.
            Return process.StartInfo
        End Function
    End Class
End Namespace
