' Plain stand-in for Express.BasicAuth (ExpressDisk.dll, not available): it gives no hardware hash,
' so like the absent HDisk.dll it fails and the caller's own fallback runs.
Namespace Express
    Public Class BasicAuth
        Public Sub New(ByVal args() As String)
        End Sub

        Public Function getHashType() As String
            Throw New PlatformNotSupportedException("No hardware hash provider on this machine.")
        End Function
    End Class
End Namespace
