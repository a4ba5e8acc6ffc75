Imports BrasatiaDownload
Imports BrasatiaDownload.Core
Imports BrasatiaDownload.Core.Information
Imports BrasatiaDownload.Core.Extensions
Imports System.IO
Imports System.Xml
Imports BrasatiaDownload.Models
''' <summary>
''' Form that downloads one update archive, unpacks it into myFolderApp and then deletes it.
''' SetOption must be called before the form loads or before DownloadInBackGround is called, because
''' both read the values that SetOption stores.
''' </summary>
Public Class DownloadProcess
    Dim Downloaders As List(Of IExtension)
    Dim streamResponse As Stream
    Dim fileStreamLocal As FileStream
    ''' <summary>
    ''' Set True by BeginReadCallback once the response stream reports end of data.
    ''' </summary>
    Dim IsDone As Boolean = False
    Dim IsAbort As Boolean = False
    Dim TotalCount As Integer
    Dim IsResponse As Boolean = False
    Dim webClient As Net.WebClient

    ''' <summary>
    ''' Shared read buffer for the asynchronous path. 1*1024*1024/2 is 524288, and VB array bounds
    ''' are inclusive, so the buffer holds 524289 bytes.
    ''' </summary>
    Dim Bff As Byte() = New Byte(1 * 1024 * 1024 / 2) {}
    Dim IsDoDefault As Boolean = False
    Dim FileDown As String = ""
    Dim DestinationPath As String = ""
    Dim IsNeedRestart As Boolean = False
    Dim IsShowSuccessMsg As Boolean = True

#Region "Async Callback"
    ''' <summary>
    ''' Completes one asynchronous read, appends the bytes to the local file, reports the running
    ''' total on the UI thread and then queues the next read into the same buffer, so reads run one
    ''' after another. A zero-byte read marks end of stream and closes both streams and the web
    ''' client. Any exception is swallowed, which also ends the chain.
    ''' </summary>
    Private Sub BeginReadCallback(ByVal async As IAsyncResult)
        Dim size As Integer

        Try
            size = streamResponse.EndRead(async)

            If size < 1 Then
                streamResponse.Close()
                fileStreamLocal.Close()
                webClient.Dispose()
                ProgressBar1.Value = 0
                IsDone = True
                Return
            End If

            TotalCount += size
            fileStreamLocal.Write(Bff, 0, size)
            Dim param As Object() = New Object(0) {TotalCount}
            ' Invoke runs the update on the form's thread, because this callback runs on a pool
            ' thread and must not touch controls directly.
            Me.Invoke(New ProgressCallback(AddressOf UpdateProgress), param)

            streamResponse.BeginRead(Bff, 0, Bff.Length, New AsyncCallback(AddressOf BeginReadCallback), Nothing)

        Catch ex As Exception
        End Try

    End Sub
    Private Delegate Sub ProgressCallback(ByVal KbCount As Integer)

    ''' <summary>
    ''' Converts a byte count to 10 KB units for the bar. For example, 51200 bytes gives 5 and the
    ''' caption reads 50 KB. Counts that reach Maximum are skipped, so Value stays in range.
    ''' </summary>
    Private Sub UpdateProgress(ByVal KbCount As Integer)

        If ProgressBar1.Maximum > KbCount \ (10 * 1024) Then
            ProgressBar1.Value = KbCount \ (10 * 1024)
            Me.Refresh()

            Me.Text = "Downloaded " & ProgressBar1.Value * 10 & " KB of " & ProgressBar1.Maximum * 10 & " KB solved."
        End If
    End Sub

    Private Sub DownloadFile(ByVal sourceUrl As String, ByVal destPath As String)

        ' Only sources containing .aut or index.txt (case-insensitive) go through the downloader.
        ' Anything else is treated as a file path and copied over destPath, and copy errors leave
        ' the caller with no file.
        If Not LCase(sourceUrl).Contains(".aut") AndAlso Not LCase(sourceUrl).Contains("index.txt") Then
            Try
                System.IO.File.Copy(sourceUrl, destPath, True)
            Catch ex As Exception
            End Try

        Else
            ' Counts corrupt downloads. A corrupt archive is deleted and fetched again while iweb
            ' is 0 or 1, so at most three attempts are made before the application ends.
            Dim iweb As Integer = 0
            IsDoDefault = False
            While 1 = 1
                Dim proxyuser As String = ""
                Dim proxyport As Integer = 0


                Dim proxypwd As String = ""
                Dim proxydomain As String = ""
                Try
                    ' Proxy settings are reloaded on every attempt. A user name with a positive
                    ' port enables the LAN proxy; otherwise it is cleared. Failures here are
                    ' ignored and the download still proceeds.
                    clsDBOLD.GetProxy(myFolderApp, proxyuser, proxyport, proxypwd, proxydomain)
                    Dim prx As BrasatiaDownload.Ext.Protocols.ProxyLAN = gdbc.ConNew.ProxyLAN

                    If proxyuser.Length > 0 And proxyport > 0 Then
                        clsNet.SetProxyLAN(prx, proxyuser, proxyport, proxypwd, proxydomain)
                    Else
                        clsXL.ClearProxyLAN(prx)
                    End If
                Catch ex As Exception
                End Try


                gdbc.ConNew.ForceDownloadCentral = True
                Try
                    Dim rl As BrasatiaDownload.ResourceLocation
                    rl = gdbc.ConNew.GetResourceLocation

                    rl.Path = sourceUrl

                    Dim DD As BrasatiaDownload.Downloader
                    DD = CLICore.GetDownloader(SiteLoader.NormalSiteLoader, rl, Nothing, destPath, GetDayForTrial, False)

                    DD.ResponseTimeout = 0
                    Dim ds As BrasatiaDownload.Core.RemoteFileInfo = Nothing
                    ' Spins without sleeping until the downloader has remote file info or has
                    ' already completed or failed.
                    Do
                        DD.ResponseTimeout = 0
                        If DD.State = Downloader.DownloadState.Completed Or DD.State = Downloader.DownloadState.Failed Then
                            Exit Do
                        Else
                            ds = DD.RemoteFileInfo
                        End If
                    Loop Until ds IsNot Nothing
                    ' Without remote info the size is unknown, so the attempt stops and the caller
                    ' finds no file at destPath.
                    If DD.RemoteFileInfo Is Nothing Then Exit While
                    ' Sizes are shown in 10 KB units; a 1,048,576-byte file gives a Maximum of
                    ' 102.
                    ProgressBar1.Maximum = CInt(DD.RemoteFileInfo.Size) \ (10 * 1024)
                    ' Polls until the downloader completes or fails. DoEvents keeps the form
                    ' repainting while this runs on the UI thread.
                    Do
                        Try
                            ProgressBar1.Value = CInt(DD.DownloadedBytesCount) \ (10 * 1024)
                            Dim cc As Boolean = Me.IsShowSuccessMsg
                            Application.DoEvents()
                            Me.Text = "Downloaded " & ProgressBar1.Value * 10 & " KB of " & ProgressBar1.Maximum * 10 & " KB solved."
                            If DD.State = Downloader.DownloadState.Completed Or DD.State = Downloader.DownloadState.Failed Then
                                Exit Do
                            End If
                        Catch ex As Exception
                            ' Setting Value above Maximum throws, so Maximum is raised to the
                            ' current count and the next pass succeeds.
                            ProgressBar1.Maximum = CInt(DD.DownloadedBytesCount) \ (10 * 1024)
                        End Try
                    Loop
                    If clsZip.IsZipCorrepted(destPath) Then
                        If iweb > 1 Then
                            ' After the third corrupt archive the user is told, and the End
                            ' statement terminates the whole application.
                            Dim RT As DialogResult = MessageBox.Show("Updated Files or Zip From Server Is Corrected." & _
                                  "" & vbCrLf & "Updated is not completed" & vbCrLf & "Press OK to Abort", "File Corrected", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            End
                        Else
                            iweb += 1
                            IsDoDefault = False
                            System.IO.File.Delete(destPath)
                            Continue While
                        End If

                    End If

                Catch ex As Exception
                End Try
                ' Reached after a good download or after any exception, so only the
                ' corrupt-archive branch repeats the loop.
                Exit While
            End While

        End If

    End Sub


#End Region

    ''' <summary>
    ''' Trial length passed to the downloader. It is 30 when IsDoDefault is set or TrialInfo.xml is
    ''' absent, the file's TrialDays value otherwise, and 0 if that value cannot be read or parsed.
    ''' </summary>
    Private Function GetDayForTrial() As Integer
        If IsDoDefault Then
            GetDayForTrial = 30
        ElseIf System.IO.File.Exists(Path.Combine(myFolderApp, "TrialInfo.xml")) Then
            Try
                Dim xmlDoc As XmlDocument = New XmlDocument()
                xmlDoc.Load(Path.Combine(myFolderApp, "TrialInfo.xml"))
                GetDayForTrial = CInt(Trim(xmlDoc.SelectSingleNode("//TrialDays").InnerText))
            Catch ex As Exception
                GetDayForTrial = 0
            End Try
        Else
            GetDayForTrial = 30
        End If
    End Function

    Public Sub SetOption(ByVal DownloadUrl As String, ByVal DestinationZipPath As String, ByVal IsNeedRestart As Boolean, Optional ByVal IsShowSuccessMsg As Boolean = True)
        Me.FileDown = DownloadUrl
        Me.DestinationPath = DestinationZipPath
        Me.IsNeedRestart = IsNeedRestart
        Me.IsShowSuccessMsg = IsShowSuccessMsg
    End Sub
    ''' <summary>
    ''' Same download, unpack and cleanup as the Load handler but without dialogs. Returns True only
    ''' when the archive existed after downloading.
    ''' </summary>
    Public Function DownloadInBackGround() As Boolean
        DownloadInBackGround = False

        Try

            ' Deleting any stale archive first means the existence check after DownloadFile
            ' reflects this download only.
            If System.IO.File.Exists(Me.DestinationPath) = True Then
                Try
                    System.IO.File.Delete(Me.DestinationPath)

                Catch ex As Exception
                End Try
            End If
            ProgressBar1.Visible = False
            Try
                Me.Downloaders = CLICore.Extensions

                CLICore.AttachWebTool(Downloaders, SiteLoader.NormalSiteLoader)
            Catch ex As Exception
            End Try


            DownloadFile(Me.FileDown, Me.DestinationPath)
            If System.IO.File.Exists(Me.DestinationPath) = True Then
                clsZip.unpack(Me.DestinationPath, myFolderApp)
                If System.IO.File.Exists(Me.DestinationPath) = True Then

                    Try
                        System.IO.File.Delete(Me.DestinationPath)

                    Catch ex As Exception
                    End Try
                End If
                DownloadInBackGround = True
            End If


        Catch ex As Exception
            frm_wait.Close_FrmWait(Nothing)
        End Try
    End Function

    ''' <summary>
    ''' Runs the update as soon as the form loads, showing a wait dialog during download and
    ''' unpacking, then reports the outcome.
    ''' </summary>
    Private Sub DownloadProcess_Load(sender As Object, e As EventArgs) Handles Me.Load
        Dim dlgWait As frm_wait = Nothing

        Try

            If System.IO.File.Exists(Me.DestinationPath) = True Then
                Try
                    System.IO.File.Delete(Me.DestinationPath)

                Catch ex As Exception
                End Try
            End If
            ProgressBar1.Visible = False
            Try
                Me.Downloaders = CLICore.Extensions

                CLICore.AttachWebTool(Downloaders, SiteLoader.NormalSiteLoader)
            Catch ex As Exception
            End Try

            dlgWait = New frm_wait
            frm_wait.BringToForeground(dlgWait)
            'Update New Version

            DownloadFile(Me.FileDown, Me.DestinationPath)
            If System.IO.File.Exists(Me.DestinationPath) = True Then
                clsZip.unpack(Me.DestinationPath, myFolderApp)
                frm_wait.Close_FrmWait(dlgWait)
                If System.IO.File.Exists(Me.DestinationPath) = True Then
                    Try
                        System.IO.File.Delete(Me.DestinationPath)

                    Catch ex As Exception
                    End Try
                End If
                If IsShowSuccessMsg = True Then
                    ' When a restart is needed, End terminates the application after the message;
                    ' otherwise only this form closes.
                    If (IsNeedRestart = True) Then
                        Dim MBBR As DialogResult
                        MBBR = MessageBox.Show("Updates successful." & _
                              "" & vbCrLf & "Press OK to Abort", "Product Update Confirmation")
                        End
                    Else
                        Dim MBBR As DialogResult
                        MBBR = MessageBox.Show("Updates successful." & _
                                   "" & vbCrLf & "Press OK to Continue", "Product Update Confirmation")
                        Me.Close()
                    End If
                Else
                    Me.Close()
                End If

            Else
                frm_wait.Close_FrmWait(dlgWait)
                MessageBox.Show("Updates failed." & vbCrLf & "The update file could not be downloaded.", "Product Update Confirmation", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Me.Close()
            End If


        Catch ex As Exception
            ' An unexpected error only closes the wait dialog and leaves this form open.
            frm_wait.Close_FrmWait(dlgWait)
        End Try
    End Sub



End Class
