Namespace Global.App
    Public NotInheritable Class ToolStripItemFactory
        Public Shared Function Create(ParamArray args() As Object)
            ' Loads the type by name and throws if it is missing; args must match one of its
            ' constructors.
            Return Activator.CreateInstance(Type.GetType("SpiceLogic.WinHTMLEditor.ToolbarItem, HtmlEditors", True), args)
        End Function
    End Class
End Namespace
