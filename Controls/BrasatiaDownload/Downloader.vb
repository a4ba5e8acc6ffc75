Imports System.IO
Imports System.Net
Imports System.Threading

Namespace BrasatiaDownload.Core
    ''' <summary>What the server says about a file before it is downloaded.</summary>
    Public Class RemoteFileInfo
        Public Property Size As Long
        Public Property MimeType As String = ""
        Public Property LastModified As Date
    End Class
End Namespace

Namespace BrasatiaDownload.Core.Extensions
    ''' <summary>A part that plugs into the downloader (a protocol or a tool).</summary>
    Public Interface IExtension
        ReadOnly Property Name As String
    End Interface
End Namespace

Namespace BrasatiaDownload.Ext.Protocols
    ''' <summary>Proxy settings for downloads on a LAN; an empty Host means a direct connection.</summary>
    Public Class ProxyLAN
        Implements Core.Extensions.IExtension
        Public Property Host As String = ""
        Public Property Port As Integer
        Public Property UserName As String = ""
        Public Property Password As String = ""
        Public Property Domain As String = ""
        Public ReadOnly Property Name As String Implements Core.Extensions.IExtension.Name
            Get
                Return "Proxy"
            End Get
        End Property

        Friend Function ToWebProxy() As IWebProxy
            If Host = "" Then Return Nothing
            Dim p As New WebProxy(Host, Port)
            If UserName <> "" Then p.Credentials = New NetworkCredential(UserName, Password, Domain)
            Return p
        End Function
    End Class
End Namespace

Namespace BrasatiaDownload
    ''' <summary>Where a file is downloaded from.</summary>
    Public Class ResourceLocation
        Public Property Path As String = ""
        Public Property Proxy As Ext.Protocols.ProxyLAN
    End Class

    Public Module ResourceLocationHelper
        Public Sub SetUrl(ByVal location As ResourceLocation, ByVal url As String)
            location.Path = url
        End Sub
    End Module

    Public Module RemoteFileInfoHelper
        Public Function GetSize(ByVal info As Core.RemoteFileInfo) As Long
            Return If(info Is Nothing, 0, info.Size)
        End Function
    End Module

    ''' <summary>
    ''' Downloads one file over HTTP in the background into LocalFile. RemoteFileInfo is known once
    ''' the server has answered; DownloadedBytesCount grows as the data arrives; State ends at
    ''' Completed or Failed.
    ''' </summary>
    Public Class Downloader
        Public Enum DownloadState
            NeedToPrepare
            Preparing
            Working
            Completed
            Failed
        End Enum

        Private m_Bytes As Long
        Public ReadOnly Property Location As ResourceLocation
        Public ReadOnly Property LocalFile As String
        Public Property State As DownloadState = DownloadState.NeedToPrepare
        Public Property RemoteFileInfo As Core.RemoteFileInfo
        Public Property LastError As Exception
        ''' <summary>Milliseconds to wait for the server; 0 waits as long as the system allows.</summary>
        Public Property ResponseTimeout As Integer

        Public ReadOnly Property DownloadedBytesCount As Long
            Get
                Return Interlocked.Read(m_Bytes)
            End Get
        End Property

        Public Sub New(ByVal location As ResourceLocation, ByVal localFile As String)
            Me.Location = location
            Me.LocalFile = localFile
        End Sub

        Public Sub Start()
            State = DownloadState.Preparing
            Dim t As New Thread(AddressOf Run) With {.IsBackground = True}
            t.Start()
        End Sub

        Private Sub Run()
            Try
                Dim req As HttpWebRequest = CType(WebRequest.Create(Location.Path), HttpWebRequest)
                If ResponseTimeout > 0 Then req.Timeout = ResponseTimeout
                If Location.Proxy IsNot Nothing Then req.Proxy = Location.Proxy.ToWebProxy()
                Using resp As HttpWebResponse = CType(req.GetResponse(), HttpWebResponse)
                    RemoteFileInfo = New Core.RemoteFileInfo With {.Size = resp.ContentLength, .MimeType = resp.ContentType, .LastModified = resp.LastModified}
                    State = DownloadState.Working
                    Using input As Stream = resp.GetResponseStream(), output As New FileStream(LocalFile, FileMode.Create, FileAccess.Write)
                        Dim buffer(8191) As Byte
                        Dim n As Integer = input.Read(buffer, 0, buffer.Length)
                        While n > 0
                            output.Write(buffer, 0, n)
                            Interlocked.Add(m_Bytes, n)
                            n = input.Read(buffer, 0, buffer.Length)
                        End While
                    End Using
                End Using
                State = DownloadState.Completed
            Catch ex As Exception
                LastError = ex
                If RemoteFileInfo Is Nothing Then RemoteFileInfo = New Core.RemoteFileInfo
                State = DownloadState.Failed
            End Try
        End Sub
    End Class

    ''' <summary>The downloader's entry points: its extensions and new downloads.</summary>
    Public Module CLICore
        Public ReadOnly Property Extensions As New List(Of Core.Extensions.IExtension) From {New Ext.Protocols.ProxyLAN()}

        ''' <summary>Hands the site loader (the caller's web tool) to the extensions that take one.</summary>
        Public Sub AttachWebTool(ByVal extensionList As List(Of Core.Extensions.IExtension), ByVal siteLoader As Object)
            For Each ext As Object In extensionList
                If ext.GetType().GetProperty("SiteLoader") IsNot Nothing Then ext.SiteLoader = siteLoader
            Next
        End Sub

        ''' <summary>Makes a downloader of location into localFile and starts it; with wait, returns
        ''' only when it has finished. Mirrors and segment count are accepted for one stream.</summary>
        Public Function GetDownloader(ByVal siteLoader As Object, ByVal location As ResourceLocation, ByVal mirrors As ResourceLocation(),
                                      ByVal localFile As String, ByVal segments As Integer, ByVal wait As Boolean) As Downloader
            If location.Proxy Is Nothing Then location.Proxy = Extensions.OfType(Of Ext.Protocols.ProxyLAN)().FirstOrDefault()
            Dim d As New Downloader(location, localFile)
            d.Start()
            If wait Then
                While d.State <> Downloader.DownloadState.Completed AndAlso d.State <> Downloader.DownloadState.Failed
                    Thread.Sleep(50)
                End While
            End If
            Return d
        End Function
    End Module

    Public Module FileDownloader
        ''' <summary>Downloads url into path with the given web client (its proxy and credentials).</summary>
        Public Sub Download(ByVal client As WebClient, ByVal url As String, ByVal path As String)
            client.DownloadFile(url, path)
        End Sub
    End Module
End Namespace

Namespace BrasatiaDownload.Ext
    Public Module ExtModule
        ''' <summary>Saves a sheet of a spreadsheet control to a file in the given export format.</summary>
        Public Sub Save(ByVal sheetControl As Object, ByVal path As String, ByVal action As Object, ByVal format As Object)
            sheetControl.Export(path, action, format)
        End Sub
    End Module
End Namespace
