Public Class frmDuplicacy

    ''' <summary>
    ''' CloseMainWindow only requests a close, so a process still running right after it is killed.
    ''' Environment.Exit then stops this process outright (End is not allowed in a library).
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        My.Resources.ResourceManager.ReleaseAllResources()
        Dim Pro() As Process
        Pro = Process.GetProcessesByName("WEBeTAX2008")
        For Each pros As Process In Pro
            pros.CloseMainWindow()
            If pros.HasExited = False Then pros.Kill()
        Next
        Application.Exit()
        GC.Collect()
        GC.WaitForPendingFinalizers()
        Environment.Exit(0)

    End Sub

    Private Sub Button1_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button1.MouseEnter
        Button1.BackColor = Color.SteelBlue
        Button1.ForeColor = Color.White
    End Sub
End Class
