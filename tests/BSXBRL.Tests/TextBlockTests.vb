Imports System.Windows.Forms
Imports BSXBRL
Imports Xunit

''' <summary>The text block editor the spreadsheet template opens on a cell (issue 14).</summary>
Public Class TextBlockTests
    <Fact>
    Public Sub SaveHandsBackTheEditedText()
        Dim f As New Frm_txtblock()
        f.Show()
        f.gettxt("<p>Notes to accounts</p>")
        Assert.False(f.TxtBlockSaved())
        CType(f.Controls.Find("btn_Save", True)(0), Button).PerformClick()
        Assert.True(f.TxtBlockSaved())
        Assert.Contains("Notes to accounts", f.htmltext())
        Assert.Contains("Notes to accounts", f.plntext())
    End Sub
End Class
