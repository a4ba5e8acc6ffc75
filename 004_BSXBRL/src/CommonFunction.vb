''' <summary>frm_Main.6.vb: the program's data folder (the program folder, as GetAppDataDir) and a system folder.</summary>
Public NotInheritable Class CommonFunction
    Public Shared ReadOnly Property AppDataPath As String
        Get
            Return Application.StartupPath
        End Get
    End Property
    Public Shared Function GetSpecialFolder(ByVal folder As Environment.SpecialFolder) As String
        Return Environment.GetFolderPath(folder)
    End Function
End Class
