''' <summary>
''' Shows a web page in an embedded browser and, for one specific form title, recolours the rows of
''' the page's "table_1" element. SendOption stores the address that the Load handler navigates to,
''' so it must be called before the form is shown.
''' </summary>
Public Class frm_Browse
    Dim Option1 As String = ""
    Sub SendOption(Link As String)
        Option1 = Link
    End Sub
    Private Sub btn_close_Click(sender As Object, e As EventArgs) Handles btn_close.Click
        Me.Close()
    End Sub

    Private Sub frm_Browse_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Me.Dispose(True)
    End Sub

    Private Sub frm_Browse_Load(sender As Object, e As EventArgs) Handles Me.Load
        AppLogs(3, "Step", "Show Web Browse ")
        WebBrowser1.Navigate(Option1)
        ' Pumps messages until the page reports Complete, logging one entry per pass.
        Do
            Application.DoEvents()
            AppLogs(3, "Loops", "Loading Webpage... " & WebBrowser1.ReadyState.ToString())
        Loop While (WebBrowser1.ReadyState <> WebBrowserReadyState.Complete)
        ' Any exception here is swallowed, including a missing "table_1" element, so the page
        ' stays uncoloured.
        Try
            If Me.Text = "ฐานข้อมูล XBRL Financial Statement" Then
                Dim lst As HtmlElement = WebBrowser1.Document.GetElementById("table_1")
                Dim i As Integer = 0
                ' Children before the first one whose text is "S65" turn red, that child turns
                ' black and the loop stops. If none matches, every child is red.
                For i = 0 To lst.Children.Count - 1
                    If lst.Children(i).InnerText = "S65" Then
                        lst.Children(i).SetAttribute("style", "color: #000000")
                        Exit For
                    End If
                    lst.Children(i).SetAttribute("style", "color: #FF0000")
                Next
            End If
        Catch ex As Exception
        End Try

        AppLogs(3, "Step", "Show Web Browse ")
    End Sub
End Class
