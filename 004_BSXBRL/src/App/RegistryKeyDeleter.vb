Namespace Global.App
    Public NotInheritable Class RegistryKeyDeleter
        Public Shared Sub DeleteSubKeyTree(key As Microsoft.Win32.RegistryKey, name As Object)
            ' Removes the named subkey and everything below it. A subkey that does not exist
            ' throws ArgumentException.
            key.DeleteSubKeyTree(CStr(name))
        End Sub
    End Class
End Namespace
