Namespace Global.App
    Public NotInheritable Class RegistryValueWriter
        Public Shared Sub SetValue(key As Microsoft.Win32.RegistryKey, name As Object, value As Object, kind As Microsoft.Win32.RegistryValueKind)
            ' The kind is forced, so a value that cannot be stored as that kind throws
            ' ArgumentException.
            key.SetValue(CStr(name), value, kind)
        End Sub
    End Class
End Namespace
