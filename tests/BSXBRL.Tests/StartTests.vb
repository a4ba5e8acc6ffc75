Imports System.Windows.Forms
Imports BSXBRL
Imports Xunit

''' <summary>The start chain (issue 10): the main window the login opens, its menus joined to their forms.</summary>
Public Class StartTests
    Private Shared Function MenuItem(ByVal items As ToolStripItemCollection, ByVal name As String) As ToolStripMenuItem
        For Each item As ToolStripItem In items
            If item.Name = name Then Return CType(item, ToolStripMenuItem)
            Dim parent As ToolStripDropDownItem = TryCast(item, ToolStripDropDownItem)
            Dim found As ToolStripMenuItem = If(parent Is Nothing, Nothing, MenuItem(parent.DropDownItems, name))
            If found IsNot Nothing Then Return found
        Next
        Return Nothing
    End Function

    Private Shared Function MenuItem(ByVal main As Form, ByVal name As String) As ToolStripMenuItem
        Return MenuItem(main.Controls.OfType(Of MenuStrip)().First().Items, name)
    End Function

    <Fact>
    Public Sub ImportXmlCurrentYearOpensTheXmlImport()
        Dim main As New frm_Main()
        Using closer As New DialogCloser(main)
            MenuItem(main, "AllYearsToolStripMenuItem").PerformClick()
            Assert.Contains("XBRL Export", closer.Closed)
        End Using
    End Sub

    <Fact>
    Public Sub LogoffAsksFirstAndARefusalKeepsTheMainWindow()
        Dim main As New frm_Main()
        main.Show()
        Using closer As New DialogCloser(main)
            MenuItem(main, "LogOffToolStripMenuItem").PerformClick()
            Assert.Equal(1, closer.Closed.Count)
            Assert.False(main.IsDisposed)
            main.Dispose()
        End Using
    End Sub
End Class
