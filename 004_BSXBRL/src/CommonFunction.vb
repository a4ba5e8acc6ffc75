''' <summary>frm_Main.6.vb: the program's data folder (the program folder, as GetAppDataDir) and a system folder.</summary>
Public NotInheritable Class CommonFunction
    ''' <summary>Shows or hides the status bars of the form.</summary>
    Public Shared Sub SetStatusbar(ByVal form As Form, ByVal visible As Boolean)
        For Each c As Control In form.Controls
            If TypeOf c Is StatusStrip Then c.Visible = visible
        Next
    End Sub

    ''' <summary>Offers to repair (compact) the company database after a failed update; gives the user's answer.</summary>
    Public Shared Function RepairDatabase(ByRef status As String) As DialogResult
        Dim answer As DialogResult = MessageBox.Show(status, Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Question)
        If answer = DialogResult.Yes Then RepairCompanyDatabase(status)
        Return answer
    End Function

    ''' <summary>Compacts the open company's database of the chosen year and shows the outcome the server reports.</summary>
    Public Shared Sub RepairCompanyDatabase(ByRef status As String)
        Dim repaired As Boolean = New RemoteClass.RemoteServer().RepairDatabase(IO.Path.GetFileName(AppSettings.SourcePath), status, CInt(Val(AppSettings.DatabaseName)))
        Dim shown As DialogResult = MessageBox.Show(status, Application.ProductName)
    End Sub

    ''' <summary>The part of a key from start (1-based) for length characters; without them the whole key.</summary>
    Public Shared Function ActDC(ByVal key As String, Optional ByVal start As Integer = 1, Optional ByVal length As Integer = -1) As String
        If length < 0 Then Return Mid(If(key, ""), start)
        Return Mid(If(key, ""), start, length)
    End Function
    Public Shared ReadOnly Property AppDataPath As String
        Get
            Return Application.StartupPath
        End Get
    End Property
    Public Shared Function GetSpecialFolder(ByVal folder As Environment.SpecialFolder) As String
        Return Environment.GetFolderPath(folder)
    End Function
End Class
