' Plain stand-in for DllHardDiskNumber.HardDiskNumber (VBHDisk.dll, not available): it reads no disk,
' so like the absent HDisk.dll it fails and the caller's own fallback runs.
Namespace DllHardDiskNumber
    Public Class HardDiskNumber
        Public Function getHardDiskNumber() As String
            Throw New PlatformNotSupportedException("No hard-disk number provider on this machine.")
        End Function
    End Class
End Namespace
