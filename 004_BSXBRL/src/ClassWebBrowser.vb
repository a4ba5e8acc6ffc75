''' <summary>frm_auditor.vb: opens a web search for the auditor's taxpayer number in the system browser.</summary>
Public NotInheritable Class ClassWebBrowser
    Public Shared Sub getSearchAuditor(ByVal taxNo As String)
        Process.Start("https://www.google.com/search?q=" & Uri.EscapeDataString(taxNo))
    End Sub
End Class
