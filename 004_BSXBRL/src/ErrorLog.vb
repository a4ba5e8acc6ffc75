''' <summary>Writes caught exceptions to the program's error log file, and text to open writers.</summary>
Module ErrorLog
    Public Sub WriteErrorLog(ByVal ex As Exception)
        IO.File.AppendAllText(IO.Path.Combine(Application.StartupPath, "ErrorLog.txt"), Now.ToString("s") & " " & ex.ToString() & Environment.NewLine)
    End Sub
    Public Sub writeerror(ByVal ex As Exception)
        WriteErrorLog(ex)
    End Sub
    Public Sub WriteString(ByVal sw As IO.TextWriter, ByVal text As Object)
        sw.Write(SessionState.ToStr(text))
    End Sub
    Public Sub SwDispose(ByVal sw As IO.TextWriter)
        If sw IsNot Nothing Then sw.Dispose()
    End Sub
End Module
