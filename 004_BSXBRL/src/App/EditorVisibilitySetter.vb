Namespace Global.App
    ''' <summary>
    ''' Both methods set the control's Visible late-bound. SetVisible and SetEditorVisible do
    ''' exactly the same thing and differ only in name.
    ''' </summary>
    Public NotInheritable Class EditorVisibilitySetter
        Public Shared Sub SetVisible(control As Object, visible As Boolean)
            control.Visible = visible
        End Sub
        Public Shared Sub SetEditorVisible(control As Object, visible As Boolean)
            control.Visible = visible
        End Sub
    End Class
End Namespace
