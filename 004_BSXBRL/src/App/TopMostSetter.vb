Namespace Global.App
    Public NotInheritable Class TopMostSetter
        ''' <summary>
        ''' True keeps the form above non-topmost windows even when it is inactive; SetTopMost and
        ''' SetOption are identical.
        ''' </summary>
        Public Shared Sub SetFlag(form, value)
            form.TopMost = value
        End Sub
        Public Shared Sub SetTopMost(form, value)
            form.TopMost = value
        End Sub
        Public Shared Sub SetOption(form, value)
            form.TopMost = value
        End Sub
    End Class
End Namespace
