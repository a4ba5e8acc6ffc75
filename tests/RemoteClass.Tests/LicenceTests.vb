Imports System.IO
Imports System.Net
Imports System.Net.NetworkInformation
Imports System.Net.Sockets
Imports RemoteClass
Imports Xunit

Public Class LicenceTests
    Inherits ServerFolder

    <Fact>
    Public Sub IsValidClient_AdmitsListedPcsUpToTheUserLimit()
        If RanInServerFolder() Then Return
        ' No disk-id provider here: the server keys its client list (BackUP.enc) on a MAC address named in MacDisk.dll.
        Dim mac As String = NetworkInterface.GetAllNetworkInterfaces().Select(Function(n) n.GetPhysicalAddress().ToString()).First(Function(m) m <> "")
        File.WriteAllText(Root & "\MacDisk.dll", mac)
        ' With one user allowed, "PC-ONE" is admitted and listed, and "pc-one" matches it
        ' regardless of case. "PC-TWO" is then refused, the machine's own name is still admitted,
        ' and the list is saved to BackUP.enc.
        XBRL.MaxUsersAllowed = 1

        Assert.True(Server.IsValidClient("PC-ONE"))
        Assert.True(Server.IsValidClient("pc-one"))
        Assert.False(Server.IsValidClient("PC-TWO"))
        Assert.True(Server.IsValidClient(Environment.MachineName))
        Assert.True(File.Exists(Root & "\BackUP.enc"))
    End Sub

    <Fact>
    Public Sub GetActivatedYear_GrantsNothingWhenTheLicenceServiceRefuses()
        If RanInServerFolder() Then Return
        ' The internet probe goes through the proxy the settings name: here a loopback one that answers every request.
        Dim proxy As New TcpListener(IPAddress.Loopback, 0)
        proxy.Start()
        Dim port As Integer = CType(proxy.LocalEndpoint, IPEndPoint).Port
        Directory.CreateDirectory(Root & "\Settings")
        File.WriteAllText(Root & "\Settings\proxySetting.xml", "<root><name>127.0.0.1</name><port>" & port & "</port><username></username><password></password></root>")
        ' Serves a single connection: it reads the request and answers 200 with the 7-byte body
        ' "<a></a>", matching its Content-Length, then closes.
        Dim serve = Threading.Tasks.Task.Run(Sub()
                                                  Using c = proxy.AcceptTcpClient(), s = c.GetStream()
                                                      Dim buf(4095) As Byte
                                                      s.Read(buf, 0, buf.Length)
                                                      Dim reply = Text.Encoding.ASCII.GetBytes("HTTP/1.1 200 OK" & vbCrLf & "Content-Length: 7" & vbCrLf & "Connection: close" & vbCrLf & vbCrLf & "<a></a>")
                                                      s.Write(reply, 0, reply.Length)
                                                  End Using
                                              End Sub)
        ' Both values start non-zero so the test shows the call resets them to 0 when the reply
        ' grants nothing.
        Dim yr As Double = 2026, users As Integer = 9

        Server.GetActivatedYear("765001-000000-000000", "REG", yr, users)

        proxy.Stop()
        ' A completed serve task shows the probe really went through the loopback proxy.
        Assert.True(serve.IsCompleted)
        Assert.Equal(0.0, yr)
        Assert.Equal(0, users)
        Assert.False(File.Exists(Root & "\BackupNew.enc"))
    End Sub
End Class
