Namespace Global.App
Partial Module SessionState
    ''' <summary>Keeps the default year/month/day/hour filters of a module in Defaultdt.txt under the application path.</summary>
    Public Sub UpdateDefaultdt(ByVal year As Object, ByVal month As Object, ByVal day As Object, ByVal hour As Object, ByVal moduleName As Object)
        IO.File.WriteAllLines(IO.Path.Combine(AppPaths2.GetApplicationPath(), "Defaultdt.txt"), New String() {ToStr(moduleName), ToStr(year), ToStr(month), ToStr(day), ToStr(hour)})
    End Sub
End Module
End Namespace
