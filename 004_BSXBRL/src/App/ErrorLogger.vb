Namespace Global.App
    Public NotInheritable Class ErrorLogger
        ''' <summary>
        ''' Records the exception in VB's Err object, then writes its full text to the Trace
        ''' listeners.
        ''' </summary>
        Public Shared Sub LogException(ex)
            Microsoft.VisualBasic.CompilerServices.ProjectData.SetProjectError(ex)
            System.Diagnostics.Trace.WriteLine(ex.ToString())
        End Sub
    End Class
End Namespace
