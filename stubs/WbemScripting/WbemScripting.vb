' Stand-in for the WMI scripting COM class (wbemdisp.dll, ProgId "WbemScripting.SWbemLocator"; no WMI here):
' connecting to any computer fails as an unreachable server would, so callers take their error path.
Imports System.Runtime.InteropServices

Namespace WbemScripting

    <ProgId("WbemScripting.SWbemLocator")>
    Public Class SWbemLocator
        Public Function ConnectServer(Optional ByVal strServer As String = ".", Optional ByVal strNamespace As String = "", Optional ByVal strUser As String = "", Optional ByVal strPassword As String = "", Optional ByVal strLocale As String = "", Optional ByVal strAuthority As String = "", Optional ByVal iSecurityFlags As Integer = 0, Optional ByVal objWbemNamedValueSet As Object = Nothing) As Object
            Throw New COMException("The RPC server is unavailable (no WMI service here): " & strServer, &H800706BA)
        End Function
    End Class

End Namespace
