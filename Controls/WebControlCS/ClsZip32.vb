Namespace WebControlCS
    ''' <summary>Zip helper object; its callers (RemoteServer's backups, 004's backup forms) only create it.</summary>
    Public Class ClsZip32
    End Class
End Namespace
