Namespace Global.App
    Public NotInheritable Class DragDropStarter
        ''' <summary>
        ''' Starts a late-bound drag; the call blocks until the drop ends and returns the effect
        ''' performed.
        ''' </summary>
        Public Shared Function DoDragDrop(control As Object, data As Object, effects As DragDropEffects) As DragDropEffects
            Return control.DoDragDrop(data, effects)
        End Function
    End Class
End Namespace
