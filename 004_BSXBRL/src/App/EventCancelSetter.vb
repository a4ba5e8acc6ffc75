Namespace Global.App
    Public NotInheritable Class EventCancelSetter
        ''' <summary>
        ''' Sets the event's Cancel late-bound; True stops the action that raised it.
        ''' </summary>
        Public Shared Sub SetCancel(e As Object, cancel As Boolean)
            e.Cancel = cancel
        End Sub
    End Class
End Namespace
