Imports BrasatiaDownload
Imports BrasatiaDownload.Ext.Protocols

''' <summary>
''' Names DownloadProcess uses bare that no file of the source declares, written from its callers:
''' the program folder, the proxy read from proxy.xml (the file Frm_ProxySettings writes) and the
''' download connection that carries it.
''' </summary>
Public Module DownloadNames
    Public ReadOnly myFolderApp As String = Application.StartupPath

    Public Enum SiteLoader
        NormalSiteLoader
    End Enum

    Public Class clsDBOLD
        ''' <summary>The proxy server, port and password in folder\proxy.xml; nothing when there is no file.</summary>
        Public Shared Sub GetProxy(ByVal folder As String, ByRef server As String, ByRef port As Integer, ByRef password As String, ByRef domain As String)
            If Not IO.File.Exists(IO.Path.Combine(folder, "proxy.xml")) Then Return
            Dim xml As New Xml.XmlDocument
            xml.Load(IO.Path.Combine(folder, "proxy.xml"))
            server = xml.SelectSingleNode("/homeProxy/proxySettings/@proxyserverIP").InnerText
            port = CInt(Val(xml.SelectSingleNode("/homeProxy/proxySettings/@proxyserverPort").InnerText))
            password = xml.SelectSingleNode("/homeProxy/proxySettings/@proxyPassword").InnerText
        End Sub
    End Class

    Public Class clsNet
        Public Shared Sub SetProxyLAN(ByVal proxy As ProxyLAN, ByVal server As String, ByVal port As Integer, ByVal password As String, ByVal domain As String)
            proxy.Host = server
            proxy.Port = port
            proxy.Password = password
            proxy.Domain = domain
        End Sub
    End Class

    Public Class clsXL
        Public Shared Sub ClearProxyLAN(ByVal proxy As ProxyLAN)
            proxy.Host = ""
            proxy.Port = 0
            proxy.Password = ""
            proxy.Domain = ""
        End Sub
    End Class

    Public Class DownloadConnection
        Public ReadOnly ProxyLAN As New ProxyLAN
        Public ForceDownloadCentral As Boolean

        Public ReadOnly Property GetResourceLocation As ResourceLocation
            Get
                Return New ResourceLocation With {.Proxy = ProxyLAN}
            End Get
        End Property
    End Class

    Public Class gdbc
        Public Shared ReadOnly ConNew As New DownloadConnection
    End Class
End Module

Partial Public Class clsZip
    ''' <summary>Extracts the archive into the folder, over files already there.</summary>
    Public Shared Sub unpack(ByVal zipPath As String, ByVal folder As String)
        Using zip As Ionic.Zip.ZipFile = Ionic.Zip.ZipFile.Read(zipPath)
            zip.ExtractAll(folder, Ionic.Zip.ExtractExistingFileAction.OverwriteSilently)
        End Using
    End Sub
End Class
