Namespace Global.App
Partial Module SessionState
    ''' <summary>True when this session may change data (it is not read-only).</summary>
    Public Function HasEditRight() As Boolean
        Return Not AppSettings.IsReadOnly
    End Function

    ''' <summary>Takes down the progress display before a form is opened again.</summary>
    Public Sub Reset()
        EndProgress()
    End Sub
End Module
End Namespace
