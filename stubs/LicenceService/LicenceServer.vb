' Stand-in for the maker's SOAP licence/registration web service (the one the
' Microsoft.Web.WebUtil.com.lansavia.www.Service1 proxy calls). It listens on loopback only and
' refuses every call: each SOAP request gets a SOAP fault, so no key, activation or licence
' period is ever handed out.
Imports System.IO
Imports System.Net
Imports System.Text

Public Class LicenceServer
    Private ReadOnly _listener As New HttpListener()

    Public Sub New(Optional ByVal port As Integer = 8091)
        _listener.Prefixes.Add("http://127.0.0.1:" & port & "/")
    End Sub

    Public Sub Start()
        _listener.Start()
        _listener.BeginGetContext(AddressOf OnRequest, Nothing)
    End Sub

    Public Sub [Stop]()
        _listener.Close()
    End Sub

    Private Sub OnRequest(ByVal result As IAsyncResult)
        Dim context As HttpListenerContext
        Try
            context = _listener.EndGetContext(result)
        Catch ex As Exception
            Return ' listener closed
        End Try
        _listener.BeginGetContext(AddressOf OnRequest, Nothing)
        Dim action As String = If(context.Request.Headers("SOAPAction"), "").Trim(""""c)
        Dim body As Byte() = Encoding.UTF8.GetBytes(
            "<?xml version=""1.0"" encoding=""utf-8""?>" &
            "<soap:Envelope xmlns:soap=""http://schemas.xmlsoap.org/soap/envelope/""><soap:Body><soap:Fault>" &
            "<faultcode>soap:Client</faultcode><faultstring>Refused: " & SecurityElementEscape(action) &
            " - this licence service grants nothing.</faultstring></soap:Fault></soap:Body></soap:Envelope>")
        context.Response.StatusCode = 500
        context.Response.ContentType = "text/xml; charset=utf-8"
        context.Response.ContentLength64 = body.Length
        context.Response.OutputStream.Write(body, 0, body.Length)
        context.Response.Close()
    End Sub

    Private Shared Function SecurityElementEscape(ByVal text As String) As String
        Return System.Security.SecurityElement.Escape(text)
    End Function
End Class

Public Module Program
    ''' <summary>Runs the refusing service on loopback (port from the first argument, else 8091) until Enter.</summary>
    Public Sub Main(ByVal args As String())
        Dim server As New LicenceServer(If(args.Length > 0, CInt(args(0)), 8091))
        server.Start()
        Console.WriteLine("Licence service stand-in on 127.0.0.1; every call is refused. Press Enter to stop.")
        Console.ReadLine()
        server.Stop()
    End Sub
End Module
