' Calls the download library's CLICore.AddMenuItems, found among the loaded assemblies.
Namespace Global.App
    Public NotInheritable Class MenuItemsRegistrar
        Public Shared Sub AddMenuItems(extensions As Object, directory As Object)
            ' Scans the types of every loaded assembly for the first one with simple name CLICore
            ' and calls its public shared AddMenuItems with both arguments. First throws when none
            ' exists.
            AppDomain.CurrentDomain.GetAssemblies().SelectMany(Function(a) a.GetTypes()).First(Function(t) t.Name = "CLICore").InvokeMember("AddMenuItems", Reflection.BindingFlags.InvokeMethod Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.Static, Nothing, Nothing, New Object() {extensions, directory})
        End Sub
    End Class
End Namespace
