Namespace Global.App
    ''' <summary>
    ''' Each shared function in this class takes no arguments and returns Application.StartupPath,
    ''' which is the folder of the executable that started the application, without the file name. A
    ''' member's name has no effect on what it returns, so GetDataPath, GetYear, Password,
    ''' GetSqlString and the rest all yield one identical string at any given moment. The class
    ''' keeps no field; each call reads the property again.
    ''' </summary>
    Public NotInheritable Class AppPaths2
        ''' <summary>
        ''' This is the baseline member: every other function in this class returns exactly what
        ''' this one returns.
        ''' </summary>
        Public Shared Function GetPath() As String
            Return Application.StartupPath
        End Function
        Public Shared Function GetDataPath() As String
            Return Application.StartupPath
        End Function
        Public Shared Function GetAppPath() As String
            Return Application.StartupPath
        End Function
        ''' <summary>
        ''' This function has the same name as the Application property it reads and returns that
        ''' value unchanged.
        ''' </summary>
        Public Shared Function StartupPath() As String
            Return Application.StartupPath
        End Function
        Public Shared Function GetBasePath() As String
            Return Application.StartupPath
        End Function
        Public Shared Function GetApplicationPath() As String
            Return Application.StartupPath
        End Function
        ''' <summary>
        ''' Returns the startup folder text. Passing it to CInt or Integer.Parse raises an
        ''' exception, because the value is a path rather than digits.
        ''' </summary>
        Public Shared Function GetYear() As String
            Return Application.StartupPath
        End Function
        Public Shared Function AppPath() As String
            Return Application.StartupPath
        End Function
        Public Shared Function GetServerPath() As String
            Return Application.StartupPath
        End Function
        Public Shared Function GetServerName() As String
            Return Application.StartupPath
        End Function
        Public Shared Function GetServiceUrl() As String
            Return Application.StartupPath
        End Function
        Public Shared Function BasePath() As String
            Return Application.StartupPath
        End Function
        ''' <summary>
        ''' Returns the startup folder path, the same string as GetPath, not a stored value.
        ''' </summary>
        Public Shared Function Password() As String
            Return Application.StartupPath
        End Function
        ''' <summary>
        ''' Gives the same result as GetPath. No key is read or generated.
        ''' </summary>
        Public Shared Function GetSecurityKey() As String
            Return Application.StartupPath
        End Function
        Public Shared Function GetCode() As String
            Return Application.StartupPath
        End Function
        Public Shared Function GetDataFolder() As String
            Return Application.StartupPath
        End Function
        Public Shared Function GetProviderName() As String
            Return Application.StartupPath
        End Function
        ''' <summary>
        ''' Returns the startup folder itself, not a subfolder beneath it.
        ''' </summary>
        Public Shared Function XbrlFolder() As String
            Return Application.StartupPath
        End Function
        Public Shared Function GetLocPath() As String
            Return Application.StartupPath
        End Function
        Public Shared Function GetSetting() As String
            Return Application.StartupPath
        End Function
        Public Shared Function ServerPath() As String
            Return Application.StartupPath
        End Function
        ''' <summary>
        ''' Returns the startup folder. No connection or configuration is consulted.
        ''' </summary>
        Public Shared Function GetConnectionName() As String
            Return Application.StartupPath
        End Function
        Public Shared Function GetUserId() As String
            Return Application.StartupPath
        End Function
        ''' <summary>
        ''' Returns the startup folder path. No network lookup happens.
        ''' </summary>
        Public Shared Function GetIPAddress() As String
            Return Application.StartupPath
        End Function
        Public Shared Function GetDbPassword() As String
            Return Application.StartupPath
        End Function
        Public Shared Function GetUserName() As String
            Return Application.StartupPath
        End Function
        ''' <summary>
        ''' Returns the startup folder text, so converting it to a number fails just as it does for
        ''' GetYear.
        ''' </summary>
        Public Shared Function GetCompanyNumber() As String
            Return Application.StartupPath
        End Function
        ''' <summary>
        ''' Returns the startup folder, the same value as GetWorkingPath and GetDirectory.
        ''' </summary>
        Public Shared Function strWorkDir() As String
            Return Application.StartupPath
        End Function
        Public Shared Function GetConnectionKey() As String
            Return Application.StartupPath
        End Function
        Public Shared Function GetConnectionType() As String
            Return Application.StartupPath
        End Function
        ''' <summary>
        ''' Also the startup folder, so it equals XbrlFolder and GetDataFolder.
        ''' </summary>
        Public Shared Function GetMcaFolder() As String
            Return Application.StartupPath
        End Function
        Public Shared Function MyLoginID() As String
            Return Application.StartupPath
        End Function
        ''' <summary>
        ''' Returns the startup folder path, identical to GetPath. Nothing is built from parameters.
        ''' </summary>
        Public Shared Function GetSqlString() As String
            Return Application.StartupPath
        End Function
        Public Shared Function GetDirectory() As String
            Return Application.StartupPath
        End Function
        Public Shared Function GetCustomerDb() As String
            Return Application.StartupPath
        End Function
        Public Shared Function GetSystemId() As String
            Return Application.StartupPath
        End Function
        Public Shared Function GetValue() As String
            Return Application.StartupPath
        End Function
        Public Shared Function GetKey() As String
            Return Application.StartupPath
        End Function
        ''' <summary>
        ''' Returns the startup folder path, like every other member of this class.
        ''' </summary>
        Public Shared Function DTyp_Corp() As String
            Return Application.StartupPath
        End Function
        Public Shared Function GetWorkingPath() As String
            Return Application.StartupPath
        End Function
        Public Shared Function GetDataPassword() As String
            Return Application.StartupPath
        End Function
        ''' <summary>
        ''' Returns the startup folder text. No machine state is inspected.
        ''' </summary>
        Public Shared Function GetMachineStatus() As String
            Return Application.StartupPath
        End Function
        Public Shared Function DatabasePath() As String
            Return Application.StartupPath
        End Function
        ''' <summary>
        ''' Returns the startup folder path, identical to GetPath.
        ''' </summary>
        Public Shared Function o_sdir() As String
            Return Application.StartupPath
        End Function
        ''' <summary>
        ''' Returns the startup folder path, not a database name.
        ''' </summary>
        Public Shared Function GetBSEDB() As String
            Return Application.StartupPath
        End Function
        Public Shared Function GetClientId() As String
            Return Application.StartupPath
        End Function
        Public Shared Function GetConnectionInfo() As String
            Return Application.StartupPath
        End Function
        Public Shared Function GetDbType() As String
            Return Application.StartupPath
        End Function
        Public Shared Function GetSource() As String
            Return Application.StartupPath
        End Function
        Public Shared Function GetFormType() As String
            Return Application.StartupPath
        End Function
        Public Shared Function GetFolder() As String
            Return Application.StartupPath
        End Function
        ''' <summary>
        ''' A plain function that runs no delegate; it returns the startup folder path.
        ''' </summary>
        Public Shared Function Invoke() As String
            Return Application.StartupPath
        End Function
        Public Shared Function GetOption() As String
            Return Application.StartupPath
        End Function
        Public Shared Function GetDisplayPath() As String
            Return Application.StartupPath
        End Function
        ''' <summary>
        ''' Takes no input and transforms nothing; it returns the startup folder path as is.
        ''' </summary>
        Public Shared Function Decrypt() As String
            Return Application.StartupPath
        End Function
        Public Shared Function GetDocumentPath() As String
            Return Application.StartupPath
        End Function
        ''' <summary>
        ''' Returns the folder path as a String. CBool on that value throws InvalidCastException, so
        ''' it cannot serve as a flag.
        ''' </summary>
        Public Shared Function UseHttps() As String
            Return Application.StartupPath
        End Function
        ''' <summary>
        ''' Returns the startup folder text, not a number, so numeric conversion fails as it does
        ''' for GetYear.
        ''' </summary>
        Public Shared Function EditionNumber() As String
            Return Application.StartupPath
        End Function
        Public Shared Function GetLocalServer() As String
            Return Application.StartupPath
        End Function
        ''' <summary>
        ''' Returns the startup folder path. No configuration table is read.
        ''' </summary>
        Public Shared Function sys_config_param() As String
            Return Application.StartupPath
        End Function
        ''' <summary>
        ''' Returns the startup folder path. No user or session is queried.
        ''' </summary>
        Public Shared Function GetCurrentUser() As String
            Return Application.StartupPath
        End Function
        Public Shared Function GetConfigPath() As String
            Return Application.StartupPath
        End Function
        Public Shared Function ConnectionType() As String
            Return Application.StartupPath
        End Function
        Public Shared Function GetCmdConnection() As String
            Return Application.StartupPath
        End Function
        Public Shared Function GetServerAddress() As String
            Return Application.StartupPath
        End Function
        Public Shared Function GetWebPath() As String
            Return Application.StartupPath
        End Function
        ''' <summary>
        ''' Returns the startup folder path, the same value as GetDbPassword and Password.
        ''' </summary>
        Public Shared Function az_dbPwd() As String
            Return Application.StartupPath
        End Function
    End Class
End Namespace
