Imports BSXBRL
Namespace Global.App
''' <summary>SessionState: progress with a caption, and a range begun and ended around a long update (tagging forms).</summary>
Partial Module SessionState
    Public Sub ShowProgress(ByVal text As Object, ByVal value As Object, ByVal maximum As Object)
        UpdateFindkey(text, value, maximum)
    End Sub
    Public Sub SetProgress(ByVal text As Object, ByVal value As Object, ByVal maximum As Object)
        UpdateFindkey(text, value, maximum)
    End Sub
    Public Sub BeginUpdate(ByVal value As Object, ByVal maximum As Object)
        StartProgress(value, maximum)
    End Sub
    Public Sub EndUpdate()
        EndProgress()
    End Sub
End Module
End Namespace
