Namespace Global.App
    Public NotInheritable Class MdiParentSetter
        ''' <summary>
        ''' All six methods are identical. Setting MdiParent to a form that is not an MDI container
        ''' throws ArgumentException.
        ''' </summary>
        Public Shared Sub Bind(child, parent)
            child.MdiParent = parent
        End Sub
        Public Shared Sub AttachToParent(child, parent)
            child.MdiParent = parent
        End Sub
        Public Shared Sub SetParent(child, parent)
            child.MdiParent = parent
        End Sub
        Public Shared Sub SetMdiParent(child, parent)
            child.MdiParent = parent
        End Sub
        Public Shared Sub Apply(child, parent)
            child.MdiParent = parent
        End Sub
        Public Shared Sub Attach(child, parent)
            ' Same assignment as Bind.
            child.MdiParent = parent
        End Sub
    End Class
End Namespace
