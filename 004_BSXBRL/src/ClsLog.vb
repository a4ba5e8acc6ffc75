''' <summary>frm_Database_Setup.vb: the set-up steps and errors written to the trace output.</summary>
Public NotInheritable Class ClsLog
    Public Shared Sub writeLogAction(ByVal text As String)
        Trace.WriteLine(text)
    End Sub

    ''' <summary>
    ''' Takes no exception, so the trace records only this fixed line and no detail of what failed.
    ''' </summary>
    Public Shared Sub writeLogException()
        Trace.WriteLine("Database setup failed")
    End Sub
End Class

Public NotInheritable Class CryPto
    Public Shared Function UrlEncode(ByVal text As String) As String
        Return Uri.EscapeDataString(text)
    End Function
End Class

Public NotInheritable Class ClsMessages
    Public Shared Sub excepLog(ByVal ex As Exception)
        ' ToString carries the exception's type, message and stack trace.
        Trace.WriteLine(ex.ToString())
    End Sub
End Class
