Namespace Global.App
    Public NotInheritable Class OpenFileDialogFactory
        ''' <summary>
        ''' Returns a fresh dialog with default settings; the caller disposes it.
        ''' </summary>
        Public Shared Function Create() As OpenFileDialog
            Return New OpenFileDialog()
        End Function
    End Class
End Namespace
