''' <summary>
''' Writes the error the caller has just caught (VB's Err object) to ErrLog.txt in the program
''' folder and clears it.
''' </summary>
Public NotInheritable Class clsCatchException

    Public Shared Sub WriteErrLog()
        Try
            IO.File.AppendAllText(IO.Path.Combine(Application.StartupPath, "ErrLog.txt"), Date.Now.ToString("s") & " " & Err.Number & " " & Err.Description & Environment.NewLine)
        Catch ex As Exception
        End Try
        Err.Clear()
    End Sub
End Class
