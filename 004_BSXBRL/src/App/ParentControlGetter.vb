Namespace Global.App
    Public NotInheritable Class ParentControlGetter
        Public Shared Function GetParent(control As Object) As Object
            ' Late-bound read of the control's Parent, untyped.
            Return control.Parent
        End Function
    End Class
End Namespace
