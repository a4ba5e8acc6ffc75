Namespace Global.App
    Public NotInheritable Class EditorCursorSetter
        ''' <summary>
        ''' Assigns the cursor to the control's Cursor property, late-bound at run time.
        ''' </summary>
        Public Shared Sub Apply(control, cursor)
            control.Cursor = cursor
        End Sub
    End Class
End Namespace
