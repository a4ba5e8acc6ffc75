Imports App
Imports BrasatiaDownload

Partial Public Class frm_Main
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Prepares an empty working folder, applies the saved proxy, downloads the package whose
    ''' address is in _companyName to a file named from _companyCode, and waits for the downloader
    ''' to finish. It then moves the file into a second folder and copies the fetched metadata file
    ''' over two local files. _companyName and _companyCode are only assigned by
    ''' IsNewerVersionAvailable, when it finds a newer version, so that call has to come first. Any
    ''' exception outside the inner handlers is swallowed by the outermost Catch, and the method
    ''' just ends.
    ''' </summary>
    Private Sub DownloadUpdates()

        Try

            ' Both branches end with the same Create call. Deleting first means the folder is
            ' freshly created and empty, whether or not it existed before.
            If PathExistenceChecker.Exists(AppPaths2.GetPath() & ManifestDataHolder.GetString2(324269)) Then
                DirectoryDeleter.Delete(AppPaths2.GetPath() & ManifestDataHolder.GetString2(324269), ManifestKeyHolder.GetInt(187004) <> 0)
                Dim createdDirectory As System.IO.DirectoryInfo = DirectoryLocator.Create(AppPaths2.GetPath() & ManifestDataHolder.GetString2(324269))
            Else
                Dim createdDirectory As System.IO.DirectoryInfo = DirectoryLocator.Create(AppPaths2.GetPath() & ManifestDataHolder.GetString2(324269))
            End If

            ' Despite its name, this holds the remote address. It is given to the download as its
            ' URL, not used as a file name.
            Dim filenames As String = _companyName
            ' Local target: application path, a fixed folder segment, the normalized _companyCode
            ' and a fixed suffix. The same name is rebuilt with a different folder segment when
            ' the file is moved after the download.
            Dim pathname As String = AppPaths2.GetPath() & ManifestDataHolder.GetString2(324290) & TextConverter.Normalize(_companyCode) & ManifestDataHolder.GetString2(3010)

            ' These start empty or at a looked-up port before the saved proxy settings are read.
            ' An empty host fails the length test below unless the settings read supplies one.
            Dim hostName As String = ""
            Dim port_number As Integer = ManifestKeyHolder.GetInt(187008)
            Dim username As String = ""
            Dim passward As String = ""

            ' A failure while reading or applying the proxy is ignored. The download still goes
            ' ahead with whatever proxy state the ProxyLAN object already had.
            Try
                SessionState.ShowError(ManifestDataHolder.GetString2(324323))
                SessionState.GetProxySettings(AppPaths2.GetPath(), hostName, port_number, username, passward)

                Dim proxyLan As BrasatiaDownload.Ext.Protocols.ProxyLAN = ProxyLanFactory.GetProxyLan()
                ' The proxy is saved only when both the host length and the port exceed their
                ' thresholds; otherwise it is cleared. "And" evaluates both sides, which is
                ' harmless here because neither side has side effects.
                If CountChecker.GetLength(hostName) > ManifestKeyHolder.GetInt(187012) And port_number > ManifestKeyHolder.GetInt(187016) Then

                    ' The status text shows host, port and user name. The password is replaced by
                    ' the literal asterisks, so it never reaches the message.
                    SessionState.ShowError(ManifestDataHolder.GetString2(324368) & TextConverter.Normalize(hostName) & ManifestDataHolder.GetString2(324385) & port_number.ToString() & ManifestDataHolder.GetString2(324404) & username & ManifestDataHolder.GetString2(324421) & "****")
                    ProxySettingsSaver.SaveProxy(proxyLan, hostName, port_number, username, passward)
                Else
                    ProxySettingsClearer.ClearProxy(proxyLan)
                End If
            Catch ex As Exception
            End Try

            ' This flag is set immediately before each download in this class, using a different
            ' lookup key each time.
            CrossThreadCheckSetter.SetFlag(ManifestKeyHolder.GetInt(187056) <> 0)
            Try

                Dim sourceData As ResourceLocation = ResourceLocationFactory.CreateLocation()
                ResourceLocationHelper.SetUrl(sourceData, filenames)
                ' The downloader writes to pathname. The Nothing argument and the two looked-up
                ' values are passed straight through to DownloaderFactory.
                Dim dlManager As Downloader = DownloaderFactory.GetDownloader(DownloadFolderProvider.GetDownloadFolder(), sourceData, Nothing, pathname, ManifestKeyHolder.GetInt(187060), ManifestKeyHolder.GetInt(187064) <> 0)
                ' There is an initial pause before polling, so the downloader has time to contact
                ' the server before the first state check.
                ThreadSleepHelper.Wait(ManifestKeyHolder.GetInt(187068))

                Dim remoteInfo As BrasatiaDownload.Core.RemoteFileInfo
                ' This loop waits for the remote file information. It ends when that information
                ' appears or when the state matches either of two looked-up values. It has no
                ' timeout of its own.
                Do
                    ThreadSleepHelper.Wait(ManifestKeyHolder.GetInt(187072))
                    If CInt(DownloadStateReader.GetState(dlManager)) = ManifestKeyHolder.GetInt(187076) Or
                        CInt(DownloadStateReader.GetState(dlManager)) = ManifestKeyHolder.GetInt(187080) Then
                        Exit Do
                    End If
                    ' remoteInfo starts as Nothing. It is re-read on each pass, so the loop
                    ' condition tests the latest value.
                    remoteInfo = RemoteInfoReader.GetRemoteInfo(dlManager)
                Loop While remoteInfo Is Nothing

                ' The second loop pumps UI messages until the state matches one of two looked-up
                ' values. Unlike the first loop it has no pause between checks, and any exception
                ' inside a pass is swallowed so polling continues.
                Do
                    Try
                        PendingEventsProcessor.DoEvents()
                        If CInt(DownloadStateReader.GetState(dlManager)) = ManifestKeyHolder.GetInt(187084) Or
                            CInt(DownloadStateReader.GetState(dlManager)) = ManifestKeyHolder.GetInt(187088) Then
                            Exit Do
                        End If
                    Catch
                    End Try
                Loop

                SessionState.ShowError(ManifestDataHolder.GetString2(324438))
                ' The destination folder is cleared the same way as the working folder before the
                ' file is moved into it.
                If PathExistenceChecker.Exists(AppPaths2.GetPath() & ManifestDataHolder.GetString2(324485)) Then
                    DirectoryDeleter.Delete(AppPaths2.GetPath() & ManifestDataHolder.GetString2(324485), ManifestKeyHolder.GetInt(187092) <> 0)
                    Dim createdDirectory As System.IO.DirectoryInfo = DirectoryLocator.Create(AppPaths2.GetPath() & ManifestDataHolder.GetString2(324485))
                Else
                    Dim createdDirectory As System.IO.DirectoryInfo = DirectoryLocator.Create(AppPaths2.GetPath() & ManifestDataHolder.GetString2(324485))
                End If

                Try
                    ' The file is moved as a copy followed by deleting the source. If either step
                    ' throws, the message is shown and the method returns before the metadata
                    ' files are copied.
                    FileCopier.Copy(pathname, AppPaths2.GetPath() & ManifestDataHolder.GetString2(324510) & TextConverter.Normalize(_companyCode) & ManifestDataHolder.GetString2(3010), ManifestKeyHolder.GetInt(187096) <> 0)
                    FileDeleter.Delete(pathname)
                Catch ex As Exception
                    SessionState.ShowError(TextConverter.Normalize(ExceptionFormatter.FormatMessage(ex)))
                    Exit Sub
                End Try

                Try
                    ' The downloaded metadata file overwrites the file that
                    ' IsNewerVersionAvailable treats as local. A later check then reads the same
                    ' version from both files and takes its non-newer branch. Failures in this
                    ' step are ignored.
                    FileCopier.Copy(AppPaths2.GetPath() & ManifestDataHolder.GetString2(324547), AppPaths2.GetPath() & ManifestDataHolder.GetString2(277795), ManifestKeyHolder.GetInt(187100) <> 0)
                    FileCopier.Copy(AppPaths2.GetPath() & ManifestDataHolder.GetString2(324547), AppPaths2.GetPath() & ManifestDataHolder.GetString2(277748), ManifestKeyHolder.GetInt(187104) <> 0)
                Catch ex As Exception
                End Try

            Catch ex As Exception
                ' This handler covers the downloader setup, both polling loops and the move. It
                ' appends a fixed text to the formatted exception message.
                SessionState.ShowError(TextConverter.Normalize(ExceptionFormatter.FormatMessage(ex)) & ManifestDataHolder.GetString2(324598))
            End Try
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Loads the metadata file written by DownloadSupportFiles as the update document, and a second
    ''' file as the local document. It reads the same two nodes from each: one converted to Double,
    ''' one cleaned text. If either load fails, it returns a looked-up value before any comparison.
    ''' The reads after loading are outside any Try, so exceptions from them reach the caller.
    ''' </summary>
    Private Function IsNewerVersionAvailable() As Boolean

        Dim localFilePath As String = AppPaths2.GetPath() & ManifestDataHolder.GetString2(277795)
        Dim updateFilePath As String = AppPaths2.GetPath() & ManifestDataHolder.GetString2(324547)
        Dim updateXmlDocument As System.Xml.XmlDocument = XmlDocumentFactory.CreateDocument()
        Dim localXmlDocument As System.Xml.XmlDocument = XmlDocumentFactory.CreateDocument()

        Try
            XmlLoader.Load(updateXmlDocument, updateFilePath)
        Catch ex As Exception
            ' A missing or unreadable update file ends the check here, and the local file is never
            ' opened.
            Return ManifestKeyHolder.GetInt(187108) <> 0
        End Try

        Try
            XmlLoader.Load(localXmlDocument, localFilePath)
        Catch ex As Exception
            Return ManifestKeyHolder.GetInt(187112) <> 0
        End Try

        ' The same query string and a looked-up index select the version node in both documents.
        ' Each node's text is converted to a number before the comparison below.
        Dim updateVersionInDouble As Double = NumberConverter.Format(XmlNodeTextReader.GetText(NodeAccessor2.GetItem(XmlQuery.SelectNodes(updateXmlDocument, ManifestDataHolder.GetString2(278217)), ManifestKeyHolder.GetInt(187116))))
        Dim updateVersion As String = SessionState.Clean(XmlNodeTextReader.GetText(NodeAccessor2.GetItem(XmlQuery.SelectNodes(updateXmlDocument, ManifestDataHolder.GetString2(324627)), ManifestKeyHolder.GetInt(187120))))
        Dim versionInDouble As Double = NumberConverter.Format(XmlNodeTextReader.GetText(NodeAccessor2.GetItem(XmlQuery.SelectNodes(localXmlDocument, ManifestDataHolder.GetString2(278217)), ManifestKeyHolder.GetInt(187124))))
        Dim currentVersion As String = SessionState.Clean(XmlNodeTextReader.GetText(NodeAccessor2.GetItem(XmlQuery.SelectNodes(localXmlDocument, ManifestDataHolder.GetString2(324627)), ManifestKeyHolder.GetInt(187128))))

        'clear the xml data
        updateXmlDocument = Nothing
        ' Setting the documents to Nothing only drops these references; the comparison uses the
        ' values already read.
        localXmlDocument = Nothing
        'compare both version
        If versionInDouble < updateVersionInDouble Then
            ' Only a strictly smaller local number counts as newer. For example, local 1.2 and
            ' update 1.3 take this branch, while 1.3 against 1.3 does not. The cleaned update text
            ' becomes the address DownloadUpdates downloads.
            _companyName = updateVersion
            ' Double.ToString follows the current culture, so 1.3 may become "1,3". That text
            ' becomes part of the download's file name in DownloadUpdates.
            _companyCode = updateVersionInDouble.ToString()
            Return ManifestKeyHolder.GetInt(187132) <> 0
        Else
            Return ManifestKeyHolder.GetInt(187136) <> 0
        End If
    End Function

    ''' <summary>
    ''' Compares the file written by DownloadMetadataFile with a local one, using two integers. The
    ''' update values come from the document. The local values come from
    ''' AppSettings.LiveUpdateVersion and LiveUpdateBuild. The local document must still load, or
    ''' the method returns a looked-up value before comparing.
    ''' </summary>
    Private Function HasNewerRevision() As Boolean
        Dim localFilePath As String = AppPaths2.GetPath() & ManifestDataHolder.GetString2(277895)
        Dim updateFilePath As String = AppPaths2.GetPath() & ManifestDataHolder.GetString2(324646)
        Dim updateXmlDocument As System.Xml.XmlDocument = XmlDocumentFactory.CreateDocument()
        Dim localXmlDocument As System.Xml.XmlDocument = XmlDocumentFactory.CreateDocument()

        Try
            XmlLoader.Load(updateXmlDocument, updateFilePath)
        Catch ex As Exception
            Return ManifestKeyHolder.GetInt(187140) <> 0
        End Try

        Try
            XmlLoader.Load(localXmlDocument, localFilePath)
        Catch ex As Exception
            Return ManifestKeyHolder.GetInt(187144) <> 0
        End Try

        ' The two update integers are read outside any Try. A conversion failure therefore
        ' propagates to RunBackgroundWork rather than producing a return value.
        Dim updateFYear As Integer = IntValueCaster.ToInt(XmlNodeTextReader.GetText(NodeAccessor2.GetItem(XmlQuery.SelectNodes(updateXmlDocument, ManifestDataHolder.GetString2(283862)), ManifestKeyHolder.GetInt(187148))))
        Dim updateTYear As Integer = IntValueCaster.ToInt(XmlNodeTextReader.GetText(NodeAccessor2.GetItem(XmlQuery.SelectNodes(updateXmlDocument, ManifestDataHolder.GetString2(283889)), ManifestKeyHolder.GetInt(187152))))

        Dim localFYearNodes As System.Xml.XmlNodeList = XmlQuery.SelectNodes(localXmlDocument, ManifestDataHolder.GetString2(283862))
        Dim localFYear As Integer = AppSettings.LiveUpdateVersion
        Dim localTYearNodes As System.Xml.XmlNodeList = XmlQuery.SelectNodes(localXmlDocument, ManifestDataHolder.GetString2(283889))
        Dim localTYear As Integer = AppSettings.LiveUpdateBuild

        ' The comparison is ordered, first value first. Local (3,5) against update (3,7) is newer,
        ' because the first values tie and 5 < 7. Local (4,0) against update (3,9) is not newer,
        ' because 4 > 3 decides it.
        If localFYear < updateFYear Or (localFYear = updateFYear And localTYear < updateTYear) Then
            ' IsExpanded is how the result reaches OnUpdateWorkCompleted on the UI thread. That
            ' handler reads the flag and resets it.
            AppSettings.IsExpanded = ManifestKeyHolder.GetInt(187156) <> 0
            Return ManifestKeyHolder.GetInt(187160) <> 0
        Else
            Return ManifestKeyHolder.GetInt(187164) <> 0
        End If
    End Function

    ''' <summary>
    ''' Recreates a folder, then downloads a fixed remote address with a WebClient to the file
    ''' HasNewerRevision reads. The saved proxy settings are applied when present. A folder failure
    ''' is reported but does not stop the download attempt.
    ''' </summary>
    Private Sub DownloadMetadataFile()

        Dim hostName As String = ""
        Dim port_number As Integer = ManifestKeyHolder.GetInt(187168)
        Dim webclient As System.Net.WebClient = Nothing

        Try
            If PathExistenceChecker.Exists(AppPaths2.GetPath() & ManifestDataHolder.GetString2(324703)) Then
                DirectoryDeleter.Delete(AppPaths2.GetPath() & ManifestDataHolder.GetString2(324703), ManifestKeyHolder.GetInt(187172) <> 0)
                Dim createdDirectory As System.IO.DirectoryInfo = DirectoryLocator.Create(AppPaths2.GetPath() & ManifestDataHolder.GetString2(324703))
            Else
                Dim createdDirectory As System.IO.DirectoryInfo = DirectoryLocator.Create(AppPaths2.GetPath() & ManifestDataHolder.GetString2(324703))
            End If
        Catch ex As Exception
            ' Execution continues after this message. The download below still runs even if the
            ' folder could not be recreated.
            SessionState.ShowError(ManifestDataHolder.GetString2(324730) & ExceptionFormatter.FormatMessage(ex))
        End Try

        Try
            ' lc_pathname is the remote address passed to the download; updateFilePath is the
            ' local destination.
            Dim lc_pathname As String = ManifestDataHolder.GetString2(324799)
            Dim updateFilePath As String = AppPaths2.GetPath() & ManifestDataHolder.GetString2(324646)
            webclient = WebClientFactory.CreateWebClient()
            Dim username As String = ""
            Dim passward As String = ""
            SessionState.GetProxySettings(AppPaths2.GetPath(), hostName, port_number, username, passward)

            If CountChecker.GetLength(hostName) > ManifestKeyHolder.GetInt(187176) And port_number > ManifestKeyHolder.GetInt(187180) Then
                ' The proxy address is a fixed prefix, then the host, a fixed separator and the
                ' port as text. For host h and port p, it reads prefix, h, separator, p.
                Dim proxy1 As System.Net.WebProxy = WebProxyFactory.CreateProxy(ManifestDataHolder.GetString2(158636) & hostName & ManifestDataHolder.GetString2(80676) & IndexFormatter.ToText(port_number))
                ' Explicit credentials are used only when both user name and password are
                ' non-empty. Otherwise the credentials from DefaultCredentialsProvider are
                ' attached.
                If username <> "" And passward <> "" Then
                    Dim nwc As System.Net.NetworkCredential = CredentialFactory.CreateCredential(username, passward)
                    ProxyCredentialsSetter.SetCredentials(proxy1, nwc)
                Else
                    ProxyCredentialsSetter.SetCredentials(proxy1, DefaultCredentialsProvider.GetDefaultCredentials())
                End If
                WebClientProxySetter.SetProxy(webclient, proxy1)
            End If

            CrossThreadCheckSetter.SetFlag(ManifestKeyHolder.GetInt(187200) <> 0)
            FileDownloader.Download(webclient, lc_pathname, updateFilePath)
        Catch ex As Exception
            SessionState.ShowError(ManifestDataHolder.GetString2(324906) & ExceptionFormatter.FormatMessage(ex))
        Finally
            ' Finally disposes the client on success and on failure. The null check covers a
            ' failure that happens before the client was created.
            If webclient IsNot Nothing Then CommandDisposer.Dispose(webclient)
        End Try
    End Sub

    ''' <summary>
    ''' Recreates a folder and downloads the metadata file that IsNewerVersionAvailable and
    ''' DownloadUpdates read. The folder step is outside any Try, so its exceptions reach the
    ''' caller. Download errors, by contrast, are swallowed without a message.
    ''' </summary>
    Private Sub DownloadSupportFiles()
        Dim hostName As String = ""
        Dim port_number As Integer = ManifestKeyHolder.GetInt(187204)

        If PathExistenceChecker.Exists(AppPaths2.GetPath() & ManifestDataHolder.GetString2(324975)) Then
            DirectoryDeleter.Delete(AppPaths2.GetPath() & ManifestDataHolder.GetString2(324975), ManifestKeyHolder.GetInt(187208) <> 0)
            Dim createdDirectory As System.IO.DirectoryInfo = DirectoryLocator.Create(AppPaths2.GetPath() & ManifestDataHolder.GetString2(324975))
        Else
            Dim createdDirectory As System.IO.DirectoryInfo = DirectoryLocator.Create(AppPaths2.GetPath() & ManifestDataHolder.GetString2(324975))
        End If

        Dim webclient As System.Net.WebClient = Nothing
        Try
            Dim lc_pathname As String = ManifestDataHolder.GetString2(324994)
            ' The destination is the file IsNewerVersionAvailable loads as the update document,
            ' and that DownloadUpdates later copies over the local files.
            Dim updateFilePath As String = AppPaths2.GetPath() & ManifestDataHolder.GetString2(324547)
            webclient = WebClientFactory.CreateWebClient()
            Dim username As String = ""
            Dim passward As String = ""
            SessionState.GetProxySettings(AppPaths2.GetPath(), hostName, port_number, username, passward)

            If CountChecker.GetLength(hostName) > ManifestKeyHolder.GetInt(187212) And port_number > ManifestKeyHolder.GetInt(187216) Then
                Dim proxy1 As System.Net.WebProxy = WebProxyFactory.CreateProxy(ManifestDataHolder.GetString2(158636) & hostName & ManifestDataHolder.GetString2(80676) & IndexFormatter.ToText(port_number))
                If username <> "" And passward <> "" Then
                    Dim nwc As System.Net.NetworkCredential = CredentialFactory.CreateCredential(username, passward)
                    ProxyCredentialsSetter.SetCredentials(proxy1, nwc)
                Else
                    ProxyCredentialsSetter.SetCredentials(proxy1, DefaultCredentialsProvider.GetDefaultCredentials())
                End If
                WebClientProxySetter.SetProxy(webclient, proxy1)
            End If

            ' The proxy handling above matches DownloadMetadataFile, and so does the order: set
            ' the flag, download, then dispose in Finally.
            CrossThreadCheckSetter.SetFlag(ManifestKeyHolder.GetInt(187236) <> 0)
            FileDownloader.Download(webclient, lc_pathname, updateFilePath)
        Catch ex As Exception
        Finally
            If webclient IsNot Nothing Then CommandDisposer.Dispose(webclient)
        End Try
    End Sub

    ''' <summary>
    ''' Recreates a folder and downloads the manifest that ReadUpdateManifest reads as its update
    ''' document. Errors from the folder step and from the download are both swallowed, so a failed
    ''' download only shows up later as a load failure in ReadUpdateManifest.
    ''' </summary>
    Private Sub DownloadArchive()

        Dim hostName As String = ""
        Dim port_number As Integer = ManifestKeyHolder.GetInt(187240)
        Dim webclient As System.Net.WebClient = Nothing

        Try
            If PathExistenceChecker.Exists(AppPaths2.GetPath() & ManifestDataHolder.GetString2(325103)) Then
                DirectoryDeleter.Delete(AppPaths2.GetPath() & ManifestDataHolder.GetString2(325103), ManifestKeyHolder.GetInt(187244) <> 0)
                Dim createdDirectory As System.IO.DirectoryInfo = DirectoryLocator.Create(AppPaths2.GetPath() & ManifestDataHolder.GetString2(325103))
            Else
                Dim createdDirectory As System.IO.DirectoryInfo = DirectoryLocator.Create(AppPaths2.GetPath() & ManifestDataHolder.GetString2(325103))
            End If
        Catch ex As Exception
        End Try

        Try
            Dim lc_pathname As String = ManifestDataHolder.GetString2(325116)
            ' ReadUpdateManifest opens this same path as its update file.
            Dim updateFilePath As String = AppPaths2.GetPath() & ManifestDataHolder.GetString2(325239)
            webclient = WebClientFactory.CreateWebClient()
            Dim username As String = ""
            Dim passward As String = ""
            SessionState.GetProxySettings(AppPaths2.GetPath(), hostName, port_number, username, passward)

            If CountChecker.GetLength(hostName) > ManifestKeyHolder.GetInt(187248) And port_number > ManifestKeyHolder.GetInt(187252) Then
                Dim proxy1 As System.Net.WebProxy = WebProxyFactory.CreateProxy(ManifestDataHolder.GetString2(158636) & hostName & ManifestDataHolder.GetString2(80676) & IndexFormatter.ToText(port_number))
                If username <> "" And passward <> "" Then
                    Dim nwc As System.Net.NetworkCredential = CredentialFactory.CreateCredential(username, passward)
                    ProxyCredentialsSetter.SetCredentials(proxy1, nwc)
                Else
                    ProxyCredentialsSetter.SetCredentials(proxy1, DefaultCredentialsProvider.GetDefaultCredentials())
                End If
                WebClientProxySetter.SetProxy(webclient, proxy1)
            End If

            CrossThreadCheckSetter.SetFlag(ManifestKeyHolder.GetInt(187272) <> 0)
            FileDownloader.Download(webclient, lc_pathname, updateFilePath)
        Catch ex As Exception
        Finally
            If webclient IsNot Nothing Then CommandDisposer.Dispose(webclient)
        End Try
    End Sub

    ''' <summary>
    ''' Reads a version number and three text fields from the downloaded manifest, then the version
    ''' from the local manifest. It has three outcomes: the update is newer; it is not newer but a
    ''' file named from _companyName2 is missing; or neither. Each outcome sets or returns its own
    ''' looked-up value. The three fields are taken from the update document even when it turns out
    ''' not to be newer.
    ''' </summary>
    Private Function ReadUpdateManifest() As Boolean

        Dim localFilePath As String = AppPaths2.GetPath() & ManifestDataHolder.GetString2(325298)
        Dim updateFilePath As String = AppPaths2.GetPath() & ManifestDataHolder.GetString2(325239)
        Dim updateXmlDocument As System.Xml.XmlDocument = XmlDocumentFactory.CreateDocument()
        Dim localXmlDocument As System.Xml.XmlDocument = XmlDocumentFactory.CreateDocument()
        Dim updateXmlNodeList As System.Xml.XmlNodeList
        Dim updateVersionInDouble As Double
        Dim localVersionInDouble As Double

        Try
            XmlLoader.Load(updateXmlDocument, updateFilePath)
            ' If any select or read in this block throws, the fields already assigned keep their
            ' new values. The method then returns with those partial updates in place.
            updateXmlNodeList = XmlQuery.SelectNodes(updateXmlDocument, ManifestDataHolder.GetString2(325345))
            updateVersionInDouble = DoubleNumberConverter.ToDouble(XmlNodeTextReader.GetText(NodeAccessor2.GetItem(updateXmlNodeList, ManifestKeyHolder.GetInt(187276))))

            updateXmlNodeList = XmlQuery.SelectNodes(updateXmlDocument, ManifestDataHolder.GetString2(325376))
            _companyName2 = XmlNodeTextReader.GetText(NodeAccessor2.GetItem(updateXmlNodeList, ManifestKeyHolder.GetInt(187280)))

            updateXmlNodeList = XmlQuery.SelectNodes(updateXmlDocument, ManifestDataHolder.GetString2(325413))
            _releaseVersion = XmlNodeTextReader.GetText(NodeAccessor2.GetItem(updateXmlNodeList, ManifestKeyHolder.GetInt(187284)))

            updateXmlNodeList = XmlQuery.SelectNodes(updateXmlDocument, ManifestDataHolder.GetString2(325438))
            _reportingPeriod = XmlNodeTextReader.GetText(NodeAccessor2.GetItem(updateXmlNodeList, ManifestKeyHolder.GetInt(187288)))
        Catch ex As Exception
            Return ManifestKeyHolder.GetInt(187292) <> 0
        End Try

        Try
            XmlLoader.Load(localXmlDocument, localFilePath)
            ' Only the version is read locally. The three text fields stay as read from the update
            ' document.
            localVersionInDouble = DoubleNumberConverter.ToDouble(XmlNodeTextReader.GetText(NodeAccessor2.GetItem(XmlQuery.SelectNodes(localXmlDocument, ManifestDataHolder.GetString2(325345)), ManifestKeyHolder.GetInt(187296))))
        Catch ex As Exception
            Return ManifestKeyHolder.GetInt(187300) <> 0
        End Try

        ' Local 2.0 against update 2.1 takes the first branch. For 2.1 against 2.1, the file check
        ' decides. The path is the application path, a fixed prefix, _companyName2 and a fixed
        ' suffix.
        If localVersionInDouble < updateVersionInDouble Then
            AppSettings.IsLocked = ManifestKeyHolder.GetInt(187304) <> 0
            Return ManifestKeyHolder.GetInt(187308) <> 0
        ElseIf Not FileChecker.Exists(AppPaths2.GetPath() & ManifestDataHolder.GetString2(3019) & _companyName2 & ManifestDataHolder.GetString2(325461)) Then
            AppSettings.IsLocked = ManifestKeyHolder.GetInt(187312) <> 0
            Return ManifestKeyHolder.GetInt(187316) <> 0
        Else
            Return ManifestKeyHolder.GetInt(187320) <> 0
        End If
    End Function

    ''' <summary>
    ''' Fills _companyName2, _releaseVersion and _reportingPeriod from the local manifest. It uses
    ''' the same queries as ReadUpdateManifest. On error it shows a message; fields assigned before
    ''' the failure keep their new values and the rest keep their old ones.
    ''' </summary>
    Private Sub LoadCompanyXml()
        Dim localFilePath As String = AppPaths2.GetPath() & ManifestDataHolder.GetString2(325298)
        Dim localXmlDocument As System.Xml.XmlDocument = XmlDocumentFactory.CreateDocument()
        Try
            XmlLoader.Load(localXmlDocument, localFilePath)
            Dim localXmlNodeList As System.Xml.XmlNodeList = XmlQuery.SelectNodes(localXmlDocument, ManifestDataHolder.GetString2(325376))
            _companyName2 = XmlNodeTextReader.GetText(NodeAccessor2.GetItem(localXmlNodeList, ManifestKeyHolder.GetInt(187324)))
            localXmlNodeList = XmlQuery.SelectNodes(localXmlDocument, ManifestDataHolder.GetString2(325413))
            _releaseVersion = XmlNodeTextReader.GetText(NodeAccessor2.GetItem(localXmlNodeList, ManifestKeyHolder.GetInt(187328)))
            localXmlNodeList = XmlQuery.SelectNodes(localXmlDocument, ManifestDataHolder.GetString2(325438))
            _reportingPeriod = XmlNodeTextReader.GetText(NodeAccessor2.GetItem(localXmlNodeList, ManifestKeyHolder.GetInt(187332)))
        Catch ex As Exception
            SessionState.ShowError(ManifestDataHolder.GetString2(325470) & ExceptionFormatter.FormatMessage(ex))
        End Try
    End Sub

    ''' <summary>
    ''' Creates the shared folder only if it is missing, so unlike DownloadArchive it keeps existing
    ''' contents. It then downloads a fixed address with the saved proxy applied. Failures are
    ''' reported through ShowError.
    ''' </summary>
    Public Sub DownloadXbrlPassCodexml()

        Dim hostName As String = ""
        Dim port_number As Integer = ManifestKeyHolder.GetInt(187336)
        Dim webclient As System.Net.WebClient

        Try
            ' A failure to create the folder is ignored, and the download is still attempted.
            If Not PathExistenceChecker.Exists(AppPaths2.GetPath() & ManifestDataHolder.GetString2(325103)) Then
                Dim createdDirectory As System.IO.DirectoryInfo = DirectoryLocator.Create(AppPaths2.GetPath() & ManifestDataHolder.GetString2(325103))
            End If
        Catch ex As Exception
        End Try

        Try
            Dim lc_pathname As String = ManifestDataHolder.GetString2(325507)
            Dim updateFilePath As String = AppPaths2.GetPath() & ManifestDataHolder.GetString2(325618)
            webclient = WebClientFactory.CreateWebClient()
            Dim username As String = ""
            Dim passward As String = ""
            SessionState.GetProxySettings(AppPaths2.GetPath(), hostName, port_number, username, passward)

            If CountChecker.GetLength(hostName) > ManifestKeyHolder.GetInt(187340) And port_number > ManifestKeyHolder.GetInt(187344) Then
                Dim proxy1 As System.Net.WebProxy = WebProxyFactory.CreateProxy(ManifestDataHolder.GetString2(158636) & hostName & ManifestDataHolder.GetString2(80676) & IndexFormatter.ToText(port_number))
                If username <> "" And passward <> "" Then
                    Dim nwc As System.Net.NetworkCredential = CredentialFactory.CreateCredential(username, passward)
                    ProxyCredentialsSetter.SetCredentials(proxy1, nwc)
                Else
                    ProxyCredentialsSetter.SetCredentials(proxy1, DefaultCredentialsProvider.GetDefaultCredentials())
                End If
                WebClientProxySetter.SetProxy(webclient, proxy1)
            End If

            CrossThreadCheckSetter.SetFlag(ManifestKeyHolder.GetInt(187364) <> 0)
            FileDownloader.Download(webclient, lc_pathname, updateFilePath)
        Catch ex As Exception
            SessionState.ShowError(ManifestDataHolder.GetString2(325665) & ExceptionFormatter.FormatMessage(ex))
        End Try
    End Sub

    Private Sub OnUpdateTimerTick(sender As Object, e As EventArgs) Handles tmr_update.Tick
        ' The timer state is set before the workers start. OnUpdateWorkCompleted sets the interval
        ' and enabled state again, so the next tick is scheduled from there.
        TimerEnabler.SetEnabled(tmr_update, ManifestKeyHolder.GetInt(187368) <> 0)
        ' Two workers are started on each tick. bkw_update runs RunBackgroundWork and reports back
        ' through OnUpdateWorkCompleted.
        WorkerRunner.RunAsync(bkw_SelectYear)
        WorkerRunner.RunAsync(bkw_update)
    End Sub

    Private Sub RunBackgroundWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles bkw_update.DoWork
        ' The metadata must be downloaded before the comparison, because HasNewerRevision loads
        ' the file this call writes.
        DownloadMetadataFile()
        ' The completion handler does not use this return value. It reads AppSettings.IsExpanded,
        ' which HasNewerRevision sets when the revision is newer.
        Dim isTaxonomyNeedUpdate As Boolean = HasNewerRevision()
    End Sub

    Private Sub OnUpdateWorkCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bkw_update.RunWorkerCompleted
        PendingEventsProcessor.DoEvents()
        ' IsExpanded is reset before asking. A later completion therefore prompts again only if a
        ' new comparison sets the flag.
        If AppSettings.IsExpanded Then
            AppSettings.IsExpanded = ManifestKeyHolder.GetInt(187372) <> 0
            PendingEventsProcessor.DoEvents()
            ' If the dialog result matches the looked-up value, bkw_RunUpdate starts. Any other
            ' answer re-arms the timer with its own interval key.
            If CInt(ConfirmDialogShower.Show(ManifestDataHolder.GetString2(325722), ManifestDataHolder.GetString2(325815), CType(ManifestKeyHolder.GetInt(187376), MessageBoxButtons))) = ManifestKeyHolder.GetInt(187380) Then
                WorkerRunner.RunAsync(bkw_RunUpdate)
            Else
                TimerIntervalHelper.SetInterval(tmr_update, ManifestKeyHolder.GetInt(187384))
                TimerEnabler.SetEnabled(tmr_update, ManifestKeyHolder.GetInt(187388) <> 0)
            End If
        Else
            ' With no newer revision, the timer is re-armed with a separate interval key, so this
            ' delay can differ from the one used after a declined prompt.
            TimerIntervalHelper.SetInterval(tmr_update, ManifestKeyHolder.GetInt(187392))
            TimerEnabler.SetEnabled(tmr_update, ManifestKeyHolder.GetInt(187396) <> 0)
        End If
        PendingEventsProcessor.DoEvents()
    End Sub

    ''' <summary>
    ''' Runs only if a file exists under the application path, and only after the user confirms. It
    ''' shows a wait form, closes and disposes each MDI child, and clears the export, import and
    ''' draft data. It then calls Shutdown.Run, hides the main form and runs ProcessBackup.
    ''' </summary>
    Private Sub OnApplyUpdateClick(sender As Object, e As EventArgs)
        Try
            If FileChecker.Exists(AppPaths2.GetPath() & ManifestDataHolder.GetString2(325840)) Then
                If CInt(MessageBoxHelper.Show(ManifestDataHolder.GetString2(325863), CType(ManifestKeyHolder.GetInt(187400), MsgBoxStyle), ManifestDataHolder.GetString2(325912))) = ManifestKeyHolder.GetInt(187404) Then
                    AppSettings.WaitForm = New frm_wait()
                    FormShower.Show(AppSettings.WaitForm)
                    PendingEventsProcessor.DoEvents()
                    SessionState.ShowError(ManifestDataHolder.GetString2(325933))

                    ' Each child has its own Try, so one failing form does not stop the rest.
                    ' Close is attempted only on visible forms, but Dispose is called on every
                    ' form in the array.
                    Dim openForms As System.Windows.Forms.Form() = MdiChildrenReader.GetForms(Me)
                    For Each openForm As System.Windows.Forms.Form In openForms
                        Try
                            If FormShownChecker.IsVisible(openForm) Then
                                Try
                                    FormCloser.Close(openForm)
                                Catch closeEx As Exception
                                End Try
                            End If
                            CommandDisposer.Dispose(openForm)
                        Catch formEx As Exception
                        End Try
                    Next

                    FormCloser.Close(AppSettings.WaitForm)
                    SessionState.ShowError(ManifestDataHolder.GetString2(325958))
                    AppSettings.ExportData = Nothing
                    AppSettings.ImportData = Nothing
                    AppSettings.DraftData = Nothing
                    Shutdown.Run()
                    AppSettings.IsEnabled = ManifestKeyHolder.GetInt(187416) <> 0
                    FormCloser.Hide(Me)

                    ' When RowHeight converts to the looked-up constant, the backup runs only
                    ' after a second confirmation. For any other value it runs directly.
                    If DoubleConverter.ToDouble(AppSettings.RowHeight) = ManifestKeyHolder.GetConstant(187420) Then
                        If CInt(MessageBoxPresenter.Show(ManifestDataHolder.GetString2(312708), ManifestDataHolder.GetString2(5520), CType(ManifestKeyHolder.GetInt(187428), MessageBoxButtons), CType(ManifestKeyHolder.GetInt(187432), MessageBoxIcon))) = ManifestKeyHolder.GetInt(187436) Then
                            ProcessBackup("")
                        End If
                    Else
                        ProcessBackup("")
                    End If

                    SessionState.ShowError(ManifestDataHolder.GetString2(325999))
                End If
            Else
                ' When the file is missing, the message includes the application path.
                Dim result As MsgBoxResult = MessageBoxHelper.Show(ManifestDataHolder.GetString2(326040) & AppPaths2.GetPath() & ManifestDataHolder.GetString2(326073), CType(ManifestKeyHolder.GetInt(187440), MsgBoxStyle), ManifestDataHolder.GetString2(325912))
            End If
        Catch ex As Exception
            SessionState.ShowError(ManifestDataHolder.GetString2(326102) & ExceptionFormatter.FormatMessage(ex))
        End Try
    End Sub

    ''' <summary>
    ''' Sets ShowToolbar and IsDirty, then shows the company master form. A new one is created only
    ''' when none is registered or the registered one is closed; otherwise the existing one is
    ''' reused. A new form gets FormRegistry.LicenseConfig as its MDI parent and is stored in the
    ''' registry, so later clicks find it.
    ''' </summary>
    Public Sub ModifyCompanyToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ModifyCompanyToolStripMenuItem.Click
        AppSettings.ShowToolbar = ManifestKeyHolder.GetInt(187444) <> 0
        AppSettings.IsDirty = ManifestKeyHolder.GetInt(187448) <> 0
        If FormRegistry.CompanyMasterForm Is Nothing OrElse FormOpenChecker.IsClosed(FormRegistry.CompanyMasterForm) Then
            'open form
            Dim myoutlookform As New Frm_CompanyMas
            MdiParentSetter.Apply(myoutlookform, FormRegistry.LicenseConfig)
            FormRegistry.CompanyMasterForm = myoutlookform
            FormShower.Show(FormRegistry.CompanyMasterForm)
        Else
            'open form
            If CInt(WindowStateReader.GetWindowState(FormRegistry.CompanyMasterForm)) = ManifestKeyHolder.GetInt(187452) Then
                WindowStateSetter.SetWindowState(FormRegistry.CompanyMasterForm, CType(ManifestKeyHolder.GetInt(187456), FormWindowState))
            End If
            ControlRefresher2.Activate(FormRegistry.CompanyMasterForm)
        End If

        ' Arrange runs in both branches, on whichever form is now registered.
        FormRaiser.Arrange(FormRegistry.CompanyMasterForm)
    End Sub

    ''' <summary>
    ''' Follows the same reuse-or-create sequence as ModifyCompanyToolStripMenuItem_Click, but sets
    ''' only IsDirty and uses its own lookup keys for the window states.
    ''' </summary>
    Private Sub OpenCompanyMaster(sender As Object, e As EventArgs) Handles AddCompanyToolStripMenuItem.Click
        AppSettings.IsDirty = ManifestKeyHolder.GetInt(187460) <> 0
        If FormRegistry.CompanyMasterForm Is Nothing OrElse FormOpenChecker.IsClosed(FormRegistry.CompanyMasterForm) Then
            'open form
            Dim myoutlookform As New Frm_CompanyMas
            MdiParentSetter.Apply(myoutlookform, FormRegistry.LicenseConfig)
            FormRegistry.CompanyMasterForm = myoutlookform
            FormShower.Show(FormRegistry.CompanyMasterForm)
        Else
            'open form
            If CInt(WindowStateReader.GetWindowState(FormRegistry.CompanyMasterForm)) = ManifestKeyHolder.GetInt(187464) Then
                WindowStateSetter.SetWindowState(FormRegistry.CompanyMasterForm, CType(ManifestKeyHolder.GetInt(187468), FormWindowState))
            End If
            ControlRefresher2.Activate(FormRegistry.CompanyMasterForm)
        End If

        FormRaiser.Arrange(FormRegistry.CompanyMasterForm)
    End Sub

    ''' <summary>
    ''' The URL is always _serverUrl plus FiLNme. The local file is _downloadPath plus FiLNme,
    ''' unless dwnpath is non-empty. For example, "a.zip" with dwnpath "b.zip" downloads a.zip but
    ''' saves it as b.zip.
    ''' </summary>
    Public Sub downlodeClient(FiLNme As String, Optional dwnpath As String = "")

        Dim downlodefileUrl As String = _serverUrl & FiLNme
        Dim downlodefilePath As String = _downloadPath & FiLNme

        If dwnpath <> "" Then
            downlodefilePath = _downloadPath & dwnpath
            ' A non-empty dwnpath also replaces _releaseVersion. DownloadFile uses that field as
            ' the prefix of its progress text.
            _releaseVersion = ManifestDataHolder.GetString2(326121)
        End If

        DownloadFile(downlodefileUrl, downlodefilePath)
    End Sub

    ''' <summary>
    ''' The first parameter is the remote URL and the second is the local file. Any existing local
    ''' file is deleted first, ignoring errors. The Downloader then writes it while the progress
    ''' display is updated, and afterwards _downloadComplete is set and the progress is reset.
    ''' </summary>
    Private Sub DownloadFile(downlodefilePath_f As String, Load_file_path_f As String)
        Dim hostname As String
        Dim port_number As Integer
        Dim username As String
        Dim passward As String

        Try
            If FileChecker.Exists(Load_file_path_f) Then
                FileDeleter.Delete(Load_file_path_f)
            End If
        Catch ex As Exception
        End Try

        ' The new WebClient is stored in the shared _webClient field, replacing any earlier
        ' reference. ReadDownloadChunk disposes whatever is in that field.
        _webClient = WebClientFactory.CreateWebClient()

        hostname = ""
        port_number = ManifestKeyHolder.GetInt(187476)
        username = ""
        passward = ""
        SessionState.GetProxySettings(AppPaths2.GetPath(), hostname, port_number, username, passward)

        If CountChecker.GetLength(hostname) > ManifestKeyHolder.GetInt(187480) And port_number > ManifestKeyHolder.GetInt(187484) Then
            Dim proxy1 As System.Net.WebProxy = WebProxyFactory.CreateProxy(ManifestDataHolder.GetString2(158636) & hostname & ManifestDataHolder.GetString2(80676) & IndexFormatter.ToText(port_number))
            If username <> "" And passward <> "" Then
                Dim nwc As System.Net.NetworkCredential = CredentialFactory.CreateCredential(username, passward)
                ProxyCredentialsSetter.SetCredentials(proxy1, nwc)
            Else
                ProxyCredentialsSetter.SetCredentials(proxy1, DefaultCredentialsProvider.GetDefaultCredentials())
            End If
            WebClientProxySetter.SetProxy(_webClient, proxy1)
        End If

        CrossThreadCheckSetter.SetFlag(ManifestKeyHolder.GetInt(187504) <> 0)

        Try

            Dim sourceData As ResourceLocation = ResourceLocationFactory.CreateLocation()
            ResourceLocationHelper.SetUrl(sourceData, downlodefilePath_f)
            Dim dlManager As Downloader = DownloaderFactory.GetDownloader(DownloadFolderProvider.GetDownloadFolder(), sourceData, Nothing, Load_file_path_f, ManifestKeyHolder.GetInt(187508), ManifestKeyHolder.GetInt(187512) <> 0)

            Dim remoteInfo As BrasatiaDownload.Core.RemoteFileInfo
            ' As in DownloadUpdates, this loop waits until the remote file information is
            ' available or a terminal state is reached. It has no timeout.
            Do
                ThreadSleepHelper.Wait(ManifestKeyHolder.GetInt(187516))
                If CInt(DownloadStateReader.GetState(dlManager)) = ManifestKeyHolder.GetInt(187520) Or
                    CInt(DownloadStateReader.GetState(dlManager)) = ManifestKeyHolder.GetInt(187524) Then
                    Exit Do
                End If
                remoteInfo = RemoteInfoReader.GetRemoteInfo(dlManager)
            Loop While remoteInfo Is Nothing

            ' The progress maximum is the remote size divided by a constant and converted with
            ' CInt. CInt rounds halves to even: 2.5 becomes 2 and 3.5 becomes 4.
            SessionState.SetProgressRange(ManifestKeyHolder.GetInt(187528), CInt(RemoteFileInfoHelper.GetSize(RemoteInfoReader.GetRemoteInfo(dlManager)) / ManifestKeyHolder.GetConstant(187532)))

            Do
                Try
                    ' The status text is _releaseVersion, then the downloaded and total sizes,
                    ' each divided by a constant. The bar value is the downloaded amount divided
                    ' the same way.
                    SessionState.ToStr(_releaseVersion & ManifestDataHolder.GetString2(326162) & CInt(DownloadProgressReader.GetDownloadedLength(dlManager) / ManifestKeyHolder.GetConstant(187556)).ToString() & ManifestDataHolder.GetString2(326169) & CInt(RemoteFileInfoHelper.GetSize(RemoteInfoReader.GetRemoteInfo(dlManager)) / ManifestKeyHolder.GetConstant(187572)).ToString() & ManifestDataHolder.GetString2(326178), CInt(DownloadProgressReader.GetDownloadedLength(dlManager) / ManifestKeyHolder.GetConstant(187584)))
                    PendingEventsProcessor.DoEvents()
                    If CInt(DownloadStateReader.GetState(dlManager)) = ManifestKeyHolder.GetInt(187592) Or
                        CInt(DownloadStateReader.GetState(dlManager)) = ManifestKeyHolder.GetInt(187596) Then
                        Exit Do
                    End If
                Catch
                    ' If building the full text throws, the display falls back to _releaseVersion
                    ' alone, still with the downloaded amount as the bar value.
                    SessionState.ToStr(_releaseVersion, CInt(DownloadProgressReader.GetDownloadedLength(dlManager) / ManifestKeyHolder.GetConstant(187600)))
                End Try
            Loop

            SessionState.ShowError(ManifestDataHolder.GetString2(326209))
        Catch ex As Exception
            SessionState.ShowError(ManifestDataHolder.GetString2(326246) & TextConverter.Normalize(ExceptionFormatter.FormatMessage(ex)))
        End Try

        ' This runs after success and after a caught exception alike, so the flag does not
        ' indicate that the file arrived intact.
        _downloadComplete = ManifestKeyHolder.GetInt(187608) <> 0
        SessionState.ResetProgress()
    End Sub

    ''' <summary>
    ''' Callback for an asynchronous read chain. Each call finishes one read and writes the bytes to
    ''' _fileStream. It then posts the running total to ReportProgress on the UI thread and starts
    ''' the next read with itself as the callback. The chain stops on a short read or on any
    ''' exception.
    ''' </summary>
    Private Sub ReadDownloadChunk(result As System.IAsyncResult)
        Try
            Dim read As Integer = AsyncReadCompleter.EndRead(_downloadStream, result)

            ' A read count below the looked-up threshold ends the chain: both streams are closed,
            ' _webClient is disposed and _downloadComplete is set. An exception ends the chain
            ' without reaching this block.
            If read < ManifestKeyHolder.GetInt(187612) Then
                FileCloser.Close(_downloadStream)
                FileCloser.Close(_fileStream)
                CommandDisposer.Dispose(_webClient)
                _downloadComplete = ManifestKeyHolder.GetInt(187616) <> 0
                Return
            End If
            _downloadProgress += read
            ' The write finishes before the next BeginRead, so the shared _buffer is not refilled
            ' while its bytes are still being written.
            FileWriter.Write(_fileStream, _buffer, ManifestKeyHolder.GetInt(187620), read)

            ' BeginInvoke queues the call without waiting. The running total passes as a boxed
            ' Integer, so ReportProgress sees the value as it was at queue time.
            Dim pm As Object = ControlBeginInvoker.BeginInvoke(Me, New ProgressDelegate(AddressOf ReportProgress), _downloadProgress)
            Dim readBytes As System.IAsyncResult = AsyncReadStarter.BeginRead(_downloadStream, _buffer, ManifestKeyHolder.GetInt(187632), ManifestKeyHolder.GetInt(187636), New System.AsyncCallback(AddressOf ReadDownloadChunk), Nothing)

        Catch ex As Exception
        End Try
    End Sub

End Class
