Namespace Global.App
    Public NotInheritable Class WindowStateSetter
        ''' <summary>
        ''' All four members set WindowState late-bound, and the form's setter rejects anything
        ''' other than Normal, Minimized and Maximized.
        ''' </summary>
        Public Shared Sub SetState(form, state)
            form.WindowState = state
        End Sub
        Public Shared Sub SetWindowState(form, state)
            form.WindowState = state
        End Sub
        Public Shared Sub Apply(form, state)
            form.WindowState = state
        End Sub
        Public Shared Sub SetMainState(form, state)
            form.WindowState = state
        End Sub
    End Class
End Namespace
