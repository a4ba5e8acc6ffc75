Imports System.Xml

''' <summary>
''' Names the start-up forms (splash, login, main window, flow diagrams) read and call bare.
''' Their message texts are not in the source: each is empty. A name that names a folder,
''' table or field holds its own name.
''' </summary>
Public Module StartupMembers
    Public MSG_INST_DEMO_EXPIRED As String = "", MsgBox_SystemShut2 As String = "", MSG_END_SESSION As String = ""
    Public mci_INFO As String = "", constNetConnection As String = "", constHeaderMessage As String = ""
    Public LNG_frm_Main_CloseFrmTitle As String = "", LNG_frm_Main_SaveBrowser As String = "", LNG_ShowMessage As String = ""
    Public LNG_Execute_Freeze_Status_1_2017 As String = "", LNG_Execute_Freeze_Status_0_2017 As String = "", LNG_HSLSIC As String = ""
    Public LNG_EpiroteRun As String = ""
    Public LNG_CSVoucher As String = "CSVoucher", LNG_TempBackUpFolderName As String = "TempBackUpFolderName"
    Public LNG_TenXBRLK_1_2017 As String = "TenXBRLK_1_2017", LNG_TenXBRLK_1 As String = "TenXBRLK_1", LNG_RE_X_1_2015 As String = "RE_X_1_2015"
    ''' <summary>The first download size step, 150 KB.</summary>
    Public GI_IintialSize As Double = 150 * 1024
    ''' <summary>Filled by SessionState.GetCurrentTagCodeandScheme: scheme, template, current and default tag-set names.</summary>
    Public GI_SchName As String = "", GI_CurrentTemplate As String = "", GI_CurrentName As String = "", GI_CurrentDefault As String = ""
    ''' <summary>Appended to the company database name of the connection key.</summary>
    Public GI_DBNameSignature1 As String = ";"
    Public WebLinkToDownLoadZIPFromServer As String = ""
    Public PRE_FILLED_BSMDS_ALLSHEETS As Integer
    Public IS_DS_Presh_Loaded As Boolean

    ''' <summary>The current Indian financial year (April to March), by the year it starts in.</summary>
    Public ReadOnly Property AccountYear As Integer
        Get
            Return If(Now.Month >= 4, Now.Year, Now.Year - 1)
        End Get
    End Property

    ''' <summary>The program's working folder, ending with a separator.</summary>
    Public ReadOnly Property WorkingPath As String
        Get
            Return App.AppPaths2.GetWorkingPath() & IO.Path.DirectorySeparatorChar
        End Get
    End Property

    ''' <summary>The folder the proxy settings file proxy.xml lives in.</summary>
    Public ReadOnly Property XBRLFilePath As String
        Get
            Return Application.StartupPath
        End Get
    End Property

    ''' <summary>The licence date License.txt holds (yyyyMMdd).</summary>
    Public Function LoadLicDate(ByVal text As String) As String
        Return Trim(text)
    End Function

    ''' <summary>Copies the financial-year date file over the target; with removeSource the source goes.</summary>
    Public Sub updateEncFYDate(ByVal source As String, ByVal target As String, ByVal removeSource As Boolean)
        IO.File.Copy(source, target, True)
        If removeSource Then IO.File.Delete(source)
    End Sub

    ''' <summary>Tells the user which version the live-update server offers.</summary>
    Public Sub generateNewUpdateMessage()
        Dim r As DialogResult = MessageBox.Show("Version " & AppSettings.LiveUpdateVersion.ToString() & "." & AppSettings.LiveUpdateBuild.ToString(), Application.ProductName)
    End Sub

    ''' <summary>Reads proxy.xml of the folder as Frm_ProxySettings writes it.</summary>
    Public Sub GetProxyInfo(ByVal folder As String, ByRef host As String, ByRef port As Integer, ByRef user As String, ByRef password As String)
        SharedClass.GetProxySetting(folder, host, port, user, password)
    End Sub

    ''' <summary>Gives each row of the table its number in the column, from 1.</summary>
    Public Sub SetNewID_dt(ByVal table As DataTable, ByVal column As String)
        If Not table.Columns.Contains(column) Then table.Columns.Add(column, GetType(Integer))
        For i As Integer = 0 To table.Rows.Count - 1
            table.Rows(i)(column) = i + 1
        Next
    End Sub

    ''' <summary>Empties every table of the set, or only the named one.</summary>
    ''' <summary>The ad banner: this build shows none.</summary>
    Public Sub ShowCloudAd(ByVal host As Control)
    End Sub

    ''' <summary>The password part of the connection: the data folder, as the other connection helpers give.</summary>
    Public Function CryptoPassword() As String
        Return Application.StartupPath
    End Function

    ''' <summary>Opens the company backup window.</summary>
    Public Sub StartBackup()
        App.FormRegistry.CompanyBackupForm = New frm_CompBackup()
        App.FormRegistry.CompanyBackupForm.Show()
    End Sub

    ''' <summary>Shows the chosen company and year in the main window's title.</summary>
    Public Sub Setstatuslabel()
        App.AppNaming.SetAppName()
    End Sub

    ''' <summary>Takes the current financial year as the year to open when none is chosen yet.</summary>
    Public Sub GetFinacialYr(ByVal owner As Form)
        If AppSettings.DatabaseName = "" Then AppSettings.DatabaseName = CStr(AccountYear)
    End Sub

    ''' <summary>The help file ships with the installer, which is not part of the source: nothing to prepare.</summary>
    Public Sub PrepareHelpFile()
    End Sub

    ''' <summary>The folder and kind (0: local) of the connection the help-video list opens.</summary>
    Public ReadOnly Property DBPath As String
        Get
            Return Application.StartupPath
        End Get
    End Property
    Public ConntionType As Integer = 0

    ''' <summary>The kinds of error the help-video list reports.</summary>
    Public Enum RemoteErrorKind
        ClientErr
        EventErr
        GenericDetailErr
    End Enum
    Public Const ClientErr As RemoteErrorKind = RemoteErrorKind.ClientErr, EventErr As RemoteErrorKind = RemoteErrorKind.EventErr, GenericDetailErr As RemoteErrorKind = RemoteErrorKind.GenericDetailErr

    ''' <summary>The heading of an error message of the kind; the texts are not in the source.</summary>
    Public Function DbDirRemote(ByVal kind As RemoteErrorKind) As String
        Return ""
    End Function

    Public Sub ClearDS(ByVal data As DataSet, ByVal tableName As String)
        For Each t As DataTable In data.Tables
            If tableName = "" OrElse t.TableName = tableName Then t.Clear()
        Next
    End Sub
End Module

''' <summary>The proxy settings shared by the login and the update banner.</summary>
Public NotInheritable Class SharedClass
    Public Shared Sub GetProxySetting(ByVal folder As String, ByRef host As String, ByRef port As Integer, ByRef user As String, ByRef password As String)
        Dim file As String = IO.Path.Combine(folder, "proxy.xml")
        If Not IO.File.Exists(file) Then Return
        Dim xml As New XmlDocument()
        xml.Load(file)
        host = xml.SelectSingleNode("/homeProxy/proxySettings/@proxyserverIP").InnerText
        port = CInt(Val(xml.SelectSingleNode("/homeProxy/proxySettings/@proxyserverPort").InnerText))
        user = xml.SelectSingleNode("/homeProxy/proxySettings/@proxyUserName").InnerText
        password = xml.SelectSingleNode("/homeProxy/proxySettings/@proxyPassword").InnerText
    End Sub
End Class

''' <summary>Frees what the closed forms left behind.</summary>
Public NotInheritable Class Shutdown
    Public Shared Sub Run()
        GC.Collect()
        GC.WaitForPendingFinalizers()
    End Sub
End Class

''' <summary>Start-up file helpers of the splash.</summary>
Public NotInheritable Class jt
    Public Shared Sub close_StreamWriter(ByVal writer As IO.StreamWriter)
        CloseStreamWriter(writer)
    End Sub

    ''' <summary>Makes sure the layout settings file exists; with create it is made empty when missing.</summary>
    Public Shared Sub manage_form_layout_properities(ByVal path As String, ByVal create As Boolean)
        If create AndAlso Not IO.File.Exists(path) Then IO.File.WriteAllText(path, "")
    End Sub
End Class

''' <summary>Text of the setting files, kept as written.</summary>
Public NotInheritable Class ju
    Public Shared Function DString(ByVal text As String) As String
        Return If(text, "").Replace(ChrW(0), "")
    End Function
End Class

Public NotInheritable Class Byte_Changer
    ''' <summary>Drops the characters outside the single-byte range.</summary>
    Public Shared Function retNonUniCode(ByVal text As String) As String
        Dim sb As New System.Text.StringBuilder()
        For Each c As Char In If(text, "")
            If AscW(c) < 256 Then sb.Append(c)
        Next
        Return sb.ToString()
    End Function
End Class

Public NotInheritable Class break
    ''' <summary>The count stored in the sn.dbx file.</summary>
    Public Shared Function deCRYPTHw(ByVal text As String) As String
        Return Trim(text)
    End Function
End Class

''' <summary>The entries of the note form; the main window gives it a new table each time it opens one.</summary>
Public NotInheritable Class NoteState
    Public Shared Entries As Hashtable
End Class

''' <summary>The sheet names the main window's table menu items carry in their Tag.</summary>
Public NotInheritable Class GISheetName
    Public Const TagsN2N As String = "TagsN2N"
    Public Const TableNotes As String = "TableNotes"
End Class
