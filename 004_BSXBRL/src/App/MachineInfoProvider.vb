Namespace Global.App
    Public NotInheritable Class MachineInfoProvider
        Public Shared Function GetCurrentDirectory() As String
            ' The current directory is process-wide, so any code that changes it affects later
            ' calls.
            Return IO.Directory.GetCurrentDirectory()
        End Function
        Public Shared Function GetHostAddress() As String
            ' Takes the first address the resolver returns for the local host name, which may be
            ' IPv4 or IPv6 depending on its order.
            Return Net.Dns.GetHostAddresses(Net.Dns.GetHostName())(0).ToString()
        End Function
    End Class
End Namespace
