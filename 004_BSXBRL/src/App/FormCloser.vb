Namespace Global.App
    Public NotInheritable Class FormCloser
        ''' <summary>
        ''' CloseForm, Close, FormClose, CloseFrm, Invoke and Apply all call Close, which raises the
        ''' closing events and can be cancelled there. Hide only hides the form and keeps the
        ''' instance for reuse. DisposeForm frees it at once.
        ''' </summary>
        Public Shared Sub CloseForm(form)
            form.Close()
        End Sub
        Public Shared Sub Close(form)
            form.Close()
        End Sub
        Public Shared Sub FormClose(form)
            form.Close()
        End Sub
        Public Shared Sub CloseFrm(form)
            form.Close()
        End Sub
        Public Shared Sub Invoke(form)
            form.Close()
        End Sub
        Public Shared Sub Apply(form)
            form.Close()
        End Sub
        Public Shared Sub Hide(form)
            form.Hide()
        End Sub
        Public Shared Sub DisposeForm(form)
            form.Dispose()
        End Sub
    End Class
End Namespace
