Namespace Global.App
    Public NotInheritable Class CursorSetter
        Public Shared Sub Apply(control, cursor)
            ' Late-bound: the cursor takes effect while the mouse is over that control.
            control.Cursor = cursor
        End Sub
    End Class
End Namespace
