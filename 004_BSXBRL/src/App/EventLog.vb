Namespace Global.App
    Public NotInheritable Class EventLog
        ''' <summary>
        ''' Writes the message as one line to every Trace listener that is registered.
        ''' </summary>
        Public Shared Sub Write(message)
            System.Diagnostics.Trace.WriteLine(message)
        End Sub
    End Class
End Namespace
