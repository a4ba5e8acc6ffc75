''' <summary>The main window frm_showdoc names for its document folder: only the member it calls.</summary>
Public NotInheritable Class MDIParent1
    ''' <summary>The path of the named document in the application folder.</summary>
    Public Shared Function SetExeDir(ByVal name As String) As String
        Return IO.Path.Combine(Application.StartupPath, name)
    End Function
End Class
