Namespace Global.App
    Public NotInheritable Class RegistrySubKeyCreator
        Public Shared Function CreateSubKey(key As Microsoft.Win32.RegistryKey, name As Object) As Microsoft.Win32.RegistryKey
            ' Opens the subkey if it already exists or creates it if not, and returns a writable
            ' key that the caller should close.
            Return key.CreateSubKey(CStr(name))
        End Function
    End Class
End Namespace
