Namespace Global.App
    Public NotInheritable Class ContextMenuFactory
        Public Shared Function Create(container) As ContextMenuStrip
            ' Passing the container binds the menu to it, so disposing the container also disposes
            ' the menu.
            Return New ContextMenuStrip(CType(container, System.ComponentModel.IContainer))
        End Function
    End Class
End Namespace
