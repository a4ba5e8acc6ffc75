' Makes the docking library's DockPanel, found among the loaded assemblies.
Namespace Global.App
    Public NotInheritable Class DockPanelFactory
        Public Shared Function CreateDockPanel() As Object
            Return Activator.CreateInstance(AppDomain.CurrentDomain.GetAssemblies().Select(Function(a) a.GetType("WeifenLuo.WinFormsUI.Docking.DockPanel")).First(Function(t) t IsNot Nothing))
        End Function
    End Class
End Namespace
