''' <summary>
''' Watches the windows other programs open and raises WindowEvent with the window's caption, so the
''' main window can react to the validation tool's error window. Watching other programs' windows
''' needs a system window hook, which this platform does not offer (no Windows DLLs): here the
''' event is declared for its listeners and nothing raises it.
''' </summary>
Public Class SystemProcessHookForm
    Inherits Form

    Public Event WindowEvent(ByVal sender As Object, ByVal caption As String)
End Class
