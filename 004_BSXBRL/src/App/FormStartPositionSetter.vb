Namespace Global.App
    ''' <summary>
    ''' All three methods assign StartPosition. On a WinForms Form the value only takes effect if it
    ''' is set before the form is first shown.
    ''' </summary>
    Public NotInheritable Class FormStartPositionSetter
        Public Shared Sub SetPosition(form, position)
            form.StartPosition = position
        End Sub
        Public Shared Sub SetStartPosition(form, position)
            form.StartPosition = position
        End Sub
        Public Shared Sub Apply(form, position)
            form.StartPosition = position
        End Sub
    End Class
End Namespace
