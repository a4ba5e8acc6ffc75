Namespace Global.App
    ''' <summary>Names the main window after the chosen company and year.</summary>
    Public NotInheritable Class AppNaming
        Public Shared Sub SetAppName()
            If FormRegistry.MainForm IsNot Nothing Then FormRegistry.MainForm.SetAppTitle()
        End Sub
    End Class
End Namespace
