''' <summary>
''' The program's own log: each entry is one line appended to AppLog.txt in the program folder.
''' </summary>
Public Module AppLog

    ''' <summary>Writes a step or loop message with its level and kind.</summary>
    Public Sub AppLogs(ByVal level As Integer, ByVal kind As String, ByVal message As String)
        WriteAppLog(level & " " & kind & " " & message)
    End Sub

    ''' <summary>Writes an exception caught by a form to the log.</summary>
    Public Sub AuditTrailLog(ByVal ex As Exception)
        WriteAppLog(ex.ToString())
    End Sub

    ''' <summary>Writes an application error to the log.</summary>
    Public Sub App_Error_Handle(ByVal ex As Exception)
        WriteAppLog(ex.ToString())
    End Sub

    Private Sub WriteAppLog(ByVal text As String)
        Try
            IO.File.AppendAllText(IO.Path.Combine(Application.StartupPath, "AppLog.txt"), Date.Now.ToString("s") & " " & text & Environment.NewLine)
        Catch ex As Exception
        End Try
    End Sub
End Module
