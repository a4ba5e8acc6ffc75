' Appends one line of text per call to a file, ignoring any exception raised while writing.
Imports System.IO

Partial Class frm_NewTagging1
    Inherits System.Windows.Forms.Form

    Friend WithEvents AccountTree As AdvancedDataGridView.TreeGridView
    Public WithEvents WebTextBox1 As Microsoft.Web.WebUtil.WebTextBox

    Private Sub WriteToFile(ByVal text As String)
        Try
            ' The True argument appends to existing content rather than overwriting it.
            Dim sw As StreamWriter = New StreamWriter(Application.StartupPath & "", True)
            sw.WriteLine(text)
            sw.Flush()
            sw.Close()
        Catch ex As Exception
        End Try
    End Sub
End Class
