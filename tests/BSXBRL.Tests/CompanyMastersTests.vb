Imports System.IO
Imports System.Windows.Forms
Imports BSXBRL
Imports Xunit

''' <summary>The company and master jobs (issue 11), driven through the forms as frm_Main opens them.</summary>
Public Class CompanyMastersTests
    Private Shared ReadOnly ProxyFile As String = Path.Combine(Application.StartupPath, "proxy.xml")

    Private Shared Sub SetText(ByVal f As Form, ByVal name As String, ByVal text As String)
        f.Controls.Find(name, True)(0).Text = text
    End Sub

    <Fact>
    Public Sub ProxySettings_SavedAndReadBackOnNextOpen()
        File.Delete(ProxyFile)
        Dim f As New Frm_ProxySettings()
        f.Show()
        SetText(f, "WebTextBox1", "127.0.0.1")
        SetText(f, "WebTextBox2", "3128")
        SetText(f, "WebTextBox3", "user")
        SetText(f, "WebTextBox4", "p&ss")
        Using closer As New DialogCloser(f)
            CType(f.Controls.Find("btn_Save", True)(0), Button).PerformClick()
        End Using
        f.Close()

        Dim g As New Frm_ProxySettings()
        g.Show()
        Assert.Equal("127.0.0.1", g.Controls.Find("WebTextBox1", True)(0).Text)
        Assert.Equal("3128", g.Controls.Find("WebTextBox2", True)(0).Text)
        Assert.Equal("p&ss", g.Controls.Find("WebTextBox4", True)(0).Text)
        g.Close()
        File.Delete(ProxyFile)
    End Sub

    <Fact>
    Public Sub ProxySettings_BadAddressIsRefusedAndNothingWritten()
        File.Delete(ProxyFile)
        Dim f As New Frm_ProxySettings()
        f.Show()
        SetText(f, "WebTextBox1", "300.1.1.1")
        SetText(f, "WebTextBox2", "3128")
        Using closer As New DialogCloser(f)
            CType(f.Controls.Find("btn_Save", True)(0), Button).PerformClick()
            Assert.Equal(1, closer.Closed.Count)
        End Using
        f.Close()
        Assert.False(File.Exists(ProxyFile))
    End Sub
End Class
