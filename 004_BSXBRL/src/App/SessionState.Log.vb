Namespace Global.App
Partial Module SessionState
    ''' <summary>The lines ShowError has logged since the last ErrorLog.</summary>
    Private ReadOnly loggedErrors As New System.Text.StringBuilder()

    ''' <summary>Adds a line to the error log; ErrorLog writes it out.</summary>
    Public Sub ShowError(ByVal message As Object)
        SyncLock loggedErrors
            loggedErrors.AppendLine(Now.ToString("yyyy-MM-dd HH:mm:ss") & " " & ToStr(message))
        End SyncLock
    End Sub

    ''' <summary>Appends the logged lines to ErrorLog.txt in the program folder and empties the log.</summary>
    Public Sub ErrorLog()
        SyncLock loggedErrors
            If loggedErrors.Length = 0 Then Return
            Try
                IO.File.AppendAllText(IO.Path.Combine(Application.StartupPath, "ErrorLog.txt"), loggedErrors.ToString())
                loggedErrors.Clear()
            Catch ex As Exception
            End Try
        End SyncLock
    End Sub
End Module
End Namespace
