Namespace Global.App
    Public NotInheritable Class SecurityProtocolSetter
        ''' <summary>
        ''' Sets the process-wide ServicePointManager protocol, so it applies to all later
        ''' connections, not to one request.
        ''' </summary>
        Public Shared Sub SetSecurityProtocol(protocol)
            Net.ServicePointManager.SecurityProtocol = CType(protocol, Net.SecurityProtocolType)
        End Sub
    End Class
End Namespace
