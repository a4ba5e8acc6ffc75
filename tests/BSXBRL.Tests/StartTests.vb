Imports System.Windows.Forms
Imports BSXBRL
Imports Xunit

''' <summary>The start chain (issue 10): the main window the login opens, its menus joined to their forms.</summary>
Public Class StartTests
    Private Shared Function MenuItem(ByVal main As Form, ByVal name As String) As ToolStripMenuItem
        For Each strip As MenuStrip In main.Controls.OfType(Of MenuStrip)()
            Dim found As ToolStripItem() = strip.Items.Find(name, True)
            If found.Length > 0 Then Return CType(found(0), ToolStripMenuItem)
        Next
        Return Nothing
    End Function

    <Fact>
    Public Sub AuditorsMenuOpensTheAuditorSearch()
        Dim main As New frm_Main()
        Using closer As New DialogCloser(main)
            MenuItem(main, "DetailsRegardingAuditorsToolStripMenuItem").PerformClick()
            Assert.Contains("ค้นหาผู้สอบบัญชี", closer.Closed)
        End Using
    End Sub

    <Fact>
    Public Sub LogoffClosesTheMainWindow()
        Dim main As New frm_Main()
        main.Show()
        MenuItem(main, "LogOffToolStripMenuItem").PerformClick()
        Assert.True(main.IsDisposed)
    End Sub
End Class
