Namespace Global.App
Partial Module SessionState
    ''' <summary>frm_Period.vb: after a period is saved, the main window reloads the year's tables.</summary>
    Public Sub Reload()
        RemoteServerConnection.ReloadInstance(CInt(Val(AppSettings.Current)))
    End Sub

    ''' <summary>Frm_ImportPreviousYear.vb: once the previous year is imported, the main window's timer
    ''' does not offer the import again (the flag frm_Main's PyTimer reads).</summary>
    Public Sub CancelCurrentInstance()
        AppSettings.IsRefreshing = False
    End Sub
End Module
End Namespace
