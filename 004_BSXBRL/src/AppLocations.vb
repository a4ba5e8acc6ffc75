''' <summary>
''' Folders, files and connection pieces the forms name bare. The names handed to
''' RemoteServer.InitialiseConn as its third argument are the application folder that the server
''' swaps for its own (as App.AppPaths2 does); its fourth argument (unused by the server) is 0.
''' </summary>
Public Module AppLocations
    ' InitialiseConn's third argument.
    Public Function GetAppSetting() As String
        Return Application.StartupPath
    End Function
    Public Function GetSAppPath() As String
        Return Application.StartupPath
    End Function
    Public Function getPwd() As String
        Return Application.StartupPath
    End Function
    Public Function GetMyIPName() As String
        Return Application.StartupPath
    End Function
    Public Function GetUsrName() As String
        Return Application.StartupPath
    End Function
    Public Function getODBCConnection() As String
        Return Application.StartupPath
    End Function
    Public Function GetFBPath() As String
        Return Application.StartupPath
    End Function
    Public Function GetMDBPath() As String
        Return Application.StartupPath
    End Function
    Public Function Get_Database_Password() As String
        Return Application.StartupPath
    End Function
    Public ReadOnly gstrUserName As String = Application.StartupPath
    Public ReadOnly gs_user_ID As String = Application.StartupPath
    Public ReadOnly G_STR_CLIENTNAME As String = Application.StartupPath
    Public ReadOnly GLB_Formertable As String = Application.StartupPath
    ' InitialiseConn's fourth argument.
    Public Const GApp_TimeOut As Integer = 0
    Public Const GBranch As Integer = 0
    Public Const intModeTansaction As Integer = 0
    Public Const gv_Com_TimeOut As Integer = 0
    Public Const G_STR_CMD_GETYOSHIKI_DAT As Integer = 0
    Public Const GLB_CIN_ID As Integer = 0

    ''' <summary>The Jet connection string up to the database path.</summary>
    Public Function GetAccessString() As String
        Return "Provider=Microsoft.Jet.OLEDB.4.0;Data Source="
    End Function
    Public Function GetAppPath() As String
        Return Application.StartupPath
    End Function
    Public Function GetAppLocation() As String
        Return Application.StartupPath
    End Function
    Public Function GetBSXBRLPath() As String
        Return Application.StartupPath
    End Function
    Public Function GetSettingsPath() As String
        Return Application.StartupPath
    End Function
    Public Function Get_AppSettings_Path() As String
        Return Application.StartupPath
    End Function
    Public ReadOnly GN_AppPath As String = Application.StartupPath
    Public ReadOnly gsuiteexlpath As String = Application.StartupPath
    Public ReadOnly gsuiteprfl As String = Application.StartupPath
    ' Folder prefixes a file name is appended to directly.
    Public Function GetAppDataDir() As String
        Return Application.StartupPath & "\"
    End Function
    Public Function GetReportPath() As String
        Return Application.StartupPath & "\"
    End Function
    Public Const gstrReportTemplatePath As String = "\"
    Public ReadOnly Logfilepath As String = Application.StartupPath & "\Log.txt"
    Public ReadOnly g_WriteToFile As String = Application.StartupPath & "\Debug.log"

    Public Function GetMyComputerName() As String
        Return Environment.MachineName
    End Function

    Public NotInheritable Class GlobalConnection
        ''' <summary>The company database's connection string.</summary>
        Public Shared Function CParam() As String
            Return AppSettings.ConnectionString & AppSettings.SourcePath
        End Function
    End Class
    Public NotInheritable Class GlobalFunctions
        Public Shared Function GetPassword() As String
            Return Application.StartupPath
        End Function
    End Class
End Module
