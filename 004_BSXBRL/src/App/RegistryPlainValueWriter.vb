Namespace Global.App
    Public NotInheritable Class RegistryPlainValueWriter
        Public Shared Sub SetValue(key As Microsoft.Win32.RegistryKey, name As Object, value As Object)
            ' With no kind given, the registry kind is inferred from the value's type. For
            ' example, an Integer is stored as DWord.
            key.SetValue(CStr(name), value)
        End Sub
    End Class
End Namespace
