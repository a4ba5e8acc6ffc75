Namespace Global.App
    Public NotInheritable Class ControlCursorSetter
        Public Shared Sub Apply(control As Object, cursor As Object)
            ' Assigns Cursor by late binding, and the control shows it while the pointer is over
            ' it. SetCursor is identical.
            control.Cursor = cursor
        End Sub
        Public Shared Sub SetCursor(control As Object, cursor As Object)
            control.Cursor = cursor
        End Sub
    End Class
End Namespace
