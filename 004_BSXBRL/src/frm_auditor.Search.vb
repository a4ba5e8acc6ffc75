Partial Public Class frm_auditor
    ''' <summary>Opens the licence registry page the search fills in; 1 when it was asked for.</summary>
    Private Function fn_load_license_auditor(ByVal membNo As String, ByVal taxNo As String) As Integer
        AxWebBrowser1.Navigate("https://provider1.dbd.go.th/")
        Return 1
    End Function
End Class
