Imports BSXBRL
Namespace Global.App
Partial Class RemoteServerConnection
    ''' <summary>frm_Period.vb: opens the connection of the company data the settings name.</summary>
    Public Shared Sub Connect()
        remoteServer.InitialiseConn(AppSettings.Connection, AppSettings.ConnectionString & AppSettings.SourcePath, Application.StartupPath)
    End Sub

    ''' <summary>Frm_ImportPreviousYear.vb: rebuilds the main window's year tables and menus (frm_Main.FillTablemenu),
    ''' called late bound as the year open is the one the settings hold.</summary>
    Public Shared Sub ReloadInstance(ByVal year As Integer)
        Dim main As Object = FormRegistry.MainForm
        If main IsNot Nothing Then main.FillTablemenu()
    End Sub
End Class
End Namespace
