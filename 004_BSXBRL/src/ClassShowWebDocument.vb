''' <summary>frm_auditor.vb: clicks an element of the page in a WebBrowser, found by id or name.</summary>
Public NotInheritable Class ClassShowWebDocument
    Public Shared Sub ClickHtmlButtonIdName(ByVal browser As WebBrowser, ByVal idName As String)
        Dim element As HtmlElement = browser.Document.GetElementById(idName)
        If element Is Nothing Then
            For Each el As HtmlElement In browser.Document.All
                If el.Name = idName Then element = el : Exit For
            Next
        End If
        If element IsNot Nothing Then element.InvokeMember("click")
    End Sub
End Class
