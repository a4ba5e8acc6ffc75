Imports System.Net
Imports App

''' <summary>
''' Form that shows a scrolling HTML message panel built from a cached text file and refreshes that
''' file from a web service on a separate thread; a track bar lets the user change the scroll speed,
''' which is stored in a settings file.
''' </summary>
Public Class UpdateFlash
    Dim IsDebug As Boolean = False
    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
    End Sub

    ''' <summary>
    ''' Renders whatever is already cached first, so the panel appears without waiting for the
    ''' network, then starts the download, which renders again when it finishes.
    ''' </summary>
    Private Sub UpdateFlash_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        Try
            UpdateFlash_Load()
            LoadWebPage()
        Catch ex As Exception
            ShowError("UpdateFlash_Load : " & ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Reads the stored speed from ScrollSpeed.dat and returns 30 when the file is missing or
    ''' unreadable; stored values below 30 are raised to 30.
    ''' </summary>
    Public Function GetScrollSpeed() As Integer
        Dim ScrollSp As Integer = 30
        Try
            If IO.File.Exists(Get_AppSettings_Path & "\ScrollSpeed.dat") Then
                ScrollSp = CInt(Val(Format(IO.File.ReadAllText(Get_AppSettings_Path & "\ScrollSpeed.dat"))))
                If ScrollSp < 30 Then
                    ScrollSp = 30
                End If
            End If
        Catch ex As Exception
            ShowError("GetScrollSpeed : " & ex.ToString)
        End Try
        Return ScrollSp
    End Function

    ''' <summary>
    ''' Replaces ScrollSpeed.dat with the given number as text; failure to delete an existing file
    ''' is ignored and the write is still attempted.
    ''' </summary>
    Public Function SaveScrollSpeed(Speed As Integer) As Boolean
        Dim res As Boolean = False
        Try
            If IO.File.Exists(Get_AppSettings_Path & "\ScrollSpeed.dat") Then
                IO.File.Delete(Get_AppSettings_Path & "\ScrollSpeed.dat")
            End If
        Catch ex As Exception

        End Try
        IO.File.WriteAllText(Get_AppSettings_Path & "\ScrollSpeed.dat", Speed.ToString)
        Return res
    End Function


    ''' <summary>
    ''' Runs on the thread started by LoadWebPage and ends by calling UpdateFlash_Load, which
    ''' marshals itself back to the UI thread.
    ''' </summary>
    Private Function AsyncDownload() As Object
        Try
            Dim sDateString As String = ""
            Dim ws As com.lansavia.www.Service1
            Try
                If IsOnline() Then
                    ws = New com.lansavia.www.Service1 With {.AuthHeaderValue = New com.lansavia.www.AuthHeader With {.UserName = "YOUR_SERVICE_USER", .Password = "YOUR_SERVICE_PASSWORD"}, .Timeout = 100}
                    Dim proxyHost As String = ""
                    Dim proxyPort As Integer = 8080
                    Dim proxyUser As String = ""
                    Dim proxyPass As String = ""
                    Dim proxyDomain As String = ""
                    Dim proxyObject As WebProxy
                    GetProxyInfo(Get_AppSettings_Path, proxyHost, proxyPort, proxyUser, proxyPass)
                    If proxyHost.Trim.Length > 7 Then
                        Dim uri As String = IIf(proxyHost.ToLower.StartsWith("http"), "", "http://") & proxyHost & IIf(proxyPort > 0, ":" & proxyPort.ToString, "")
                        proxyObject = New WebProxy(uri, True)
                        ' Explicit credentials need both a user and a password; otherwise the
                        ' proxy uses the current Windows credentials.
                        If proxyUser <> "" And proxyPass <> "" Then
                            Dim credentials As NetworkCredential = New NetworkCredential(proxyUser, proxyPass, proxyDomain)
                            proxyObject.UseDefaultCredentials = True
                            proxyObject.Credentials = credentials
                        Else
                            proxyObject.Credentials = CredentialCache.DefaultCredentials
                        End If
                    End If
                    If proxyHost.Trim.Length > 7 AndAlso proxyObject IsNot Nothing Then
                        ws.Proxy = proxyObject
                    End If

                    sDateString = ws.Getnews(1)
                End If
            Catch ex As Exception
                ShowError("AsyncDownload : " & ex.ToString)
            End Try
            ' Only a reply longer than 20 characters replaces the cache, so an offline run or a
            ' failed call leaves the previous startappdata.dat in place and still re-renders it.
            If sDateString.Length > 20 Then
                If IO.File.Exists(Get_AppSettings_Path & "\startappdata.dat") Then
                    Try
                        IO.File.Delete(Get_AppSettings_Path & "\startappdata.dat")
                    Catch ex As Exception

                    End Try
                End If
                IO.File.WriteAllText(Get_AppSettings_Path & "\startappdata.dat", sDateString)
            End If
            UpdateFlash_Load()
        Catch ex As Exception
            ShowError("AsyncDownload (save) : " & ex.ToString)
        End Try
    End Function

    Private Sub UpdateFlash_Load()
        Try
            ' Called from both the UI thread and the download thread, so it re-enters itself
            ' through Invoke before touching any controls.
            If Me.InvokeRequired Then
                Me.Invoke(New System.Windows.Forms.MethodInvoker(AddressOf UpdateFlash_Load))
                Return
            End If
            Dim FileName As String = Get_AppSettings_Path & "\startappdata.dat"
            If IO.File.Exists(FileName) Then
                Dim sDateString As String = IO.File.ReadAllText(FileName)
                ' Cached text equal to HIDE, ignoring case and surrounding spaces, hides the form
                ' and turns AppSettings.AllowSorting off; any other text shows the form and turns
                ' it on.
                If sDateString.Trim.ToLower = LCase("HIDE") Then
                    AppSettings.AllowSorting = False
                    Me.Visible = False
                Else
                    AppSettings.AllowSorting = True
                    Me.Visible = True
                End If
                ' Relative "images/" paths are pointed at the local images folder. The text is
                ' then pasted unchanged into the JavaScript array msgs, so it must already be
                ' valid array elements.
                Dim img As String = Trim(sDateString.Replace("images/", Get_AppSettings_Path & "\images\"))

                If img.Trim.Length > 20 Then
                    Dim _Img As String = ""
                    _Img = "<!DOCTYPE HTML><html><HEAD>" & "<meta http-equiv='Content-Type' content='text/html; charset=utf-8'><script type='text/javascript'>" & "var i_count=1; var scr_msg=" & GetScrollSpeed().ToString & "; var msgs = [" & img & "];" & "try { SpryTextScroller1.kill(); }catch(err){ }</script></head>" & "<body bgcolor='#FFFFFF' MARGINWIDTH='0' MARGINHEIGHT='0' topmargin='0' leftmargin='0' marginheight='0' marginwidth='0'>" &
                       "<div style='position:relative;top:0;left:0;height:10px;'><span id='SpryTextScrollerDiv1' class='customScrollerContainer' style='height:225px;width:300px;text-align:left'>{{msgs[0]}}</span></div>" &
                       "</body></html>"
                    CreateSpeed(_Img)
                    lblSpeed.Text = GetScrollSpeed().ToString
                    ' The track bar is set to speed minus 10, mirroring the plus 10 applied in
                    ' TrackBar1_Scroll. For example, bar 25 saves 35, which reloads as 25; bar 15
                    ' saves 25, which is raised to 30 and reloads as 20.
                    TrackBar1.Value = Math.Abs(GetScrollSpeed() - 10)
                Else
                    Me.Visible = False
                End If
            Else
                Me.Visible = False
            End If
        Catch ex As Exception
            If Me.InvokeRequired Then
                Me.Invoke(New System.Windows.Forms.MethodInvoker(AddressOf UpdateFlash_Load))
            Else
                Me.Visible = False
            End If
        End Try
    End Sub

    Public Sub LoadWebPage()
        Try
            Dim th As New Threading.Thread(Sub() AsyncDownload())
            ' The thread is a foreground thread, so the process stays alive until the download and
            ' save finish.
            th.IsBackground = False
            th.Start()
        Catch ex As Exception
            ShowCloudAd(Me)
        End Try
    End Sub

    ''' <summary>
    ''' Navigates to a blank page and empties the current document before assigning the new HTML, so
    ''' the previous page's script state is discarded.
    ''' </summary>
    Private Function CreateSpeed(message As String) As Object
        WebBrowser1.Navigate("about:blank")
        Try
            If WebBrowser1.Document IsNot Nothing Then
                Dim doc As HtmlDocument = WebBrowser1.Document.OpenNew(True)
                WebBrowser1.Document.Write(String.Empty)
            End If
        Catch ex As Exception

        End Try
        WebBrowser1.Refresh()
        WebBrowser1.DocumentText = message
        WebBrowser1.ScrollBarsEnabled = True
    End Function


    Private Sub WebBrowser1_Loaded(ByVal sender As System.Object, ByVal e As System.Windows.Forms.WebBrowserDocumentCompletedEventArgs) Handles WebBrowser1.DocumentCompleted

    End Sub
    Private Sub WebBrowser1_Navigating(ByVal sender As Object, ByVal e As System.Windows.Forms.WebBrowserNavigatingEventArgs) Handles WebBrowser1.Navigating

    End Sub

    ''' <summary>
    ''' Each scroll movement saves the new speed and starts a fresh download and render, so the page
    ''' is rebuilt with the new scr_msg value.
    ''' </summary>
    Private Sub TrackBar1_Scroll(sender As System.Object, e As System.EventArgs) Handles TrackBar1.Scroll
        Dim Save As Boolean = SaveScrollSpeed(TrackBar1.Value + 10)
        LoadWebPage()
    End Sub

End Class
