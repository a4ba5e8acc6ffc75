' Reads a zip through the zip library's own ZipFile.Read, found among the loaded assemblies.
Namespace Global.App
    Public NotInheritable Class ZipFileOpener
        Public Shared Function ReadZip(path As Object) As Object
            Dim zipType = AppDomain.CurrentDomain.GetAssemblies().Select(Function(a) a.GetType("Ionic.Zip.ZipFile")).First(Function(t) t IsNot Nothing)
            Return zipType.GetMethod("Read", New Type() {GetType(String)}).Invoke(Nothing, New Object() {CStr(path)})
        End Function
    End Class
End Namespace
