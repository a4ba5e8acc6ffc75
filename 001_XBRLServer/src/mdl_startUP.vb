Imports System.IO
Imports System.Xml
Imports System.Security.Cryptography
Imports System.Text
Imports System.Runtime.InteropServices
Imports System.Runtime.Remoting
Imports System.IO.Ports
Imports Microsoft.Win32
Imports System.Data.OleDb
Imports System.Environment
Imports System.Reflection
Imports RemoteClass
Imports System.Net.NetworkInformation

''' <summary>
''' Keeps the process-wide license state and the startup routines that identify the machine, read
''' activation settings, derive expected activation keys and fill the shared XBRL license object.
''' GetActKey2011 reads the settings .ini, refreshes the user count through getMaxUser, scrambles
''' three CD-key groups with range-dependent parameters and lets getHScramble mix them with the
''' machine id from GetRegistrationId. CheckSettingsMU2011 compares the stored activation id with a
''' given key and, on a match, calls setServerInformation, which sets limits by numeric CD-key
''' range. The user count and user list live in BackUP.enc, written by CreateUserFile and
''' SaveNoOfUser through EncryptFile and read back with DecryptFile, so DecCode must hold the key
''' before any of them run. WriteLog appends progress lines to a startup log.
''' </summary>
Module mdl_startUP
    Public mdlFrm_Form1 As Form1
    ''' <summary>
    ''' Machine registration id; getHScramble and getHScramble2 refresh it from GetRegistrationId on
    ''' every call.
    ''' </summary>
    Public RegId As String
    ''' <summary>
    ''' Full CD id string, set by GetActKey2011 to the first 20 characters of the settings text and
    ''' later handed to setServerInformation by CheckSettingsMU2011, so GetActKey2011 has to run
    ''' first for the license to carry a CD key.
    ''' </summary>
    Public CDId As String
    ''' <summary>
    ''' Activation id read back from the settings file by CheckSettingsMU2011; while it is still
    ''' empty the read takes 20 characters from position 38, otherwise 17 characters from position
    ''' 36.
    ''' </summary>
    Public ActId As String
    Public ar_Users As ArrayList

    Public mdl_frm_Database_Setup As frm_Database_Setup
    Public mdl_Frm_Wait As Frm_Wait
    ''' <summary>
    ''' First six characters of CDId, set together with it in GetActKey2011.
    ''' </summary>
    Public Glb_CDKey As String = ""
    ''' <summary>
    ''' Replaced with a new instance and shown modally by getMaxUser when the user-count file cannot
    ''' be read.
    ''' </summary>
    Public glb_frm_Registration As New Frm_Registration
    ''' <summary>
    ''' Licensed user count loaded from the encrypted backup file by getMaxUser, or 5 when that file
    ''' does not exist. Several CD-key ranges in setServerInformation copy it into MaxUsersAllowed,
    ''' and GetActKey2011 mixes it into the third key group for some ranges.
    ''' </summary>
    Public glb_NoofUser As Integer = 0
    Public glb_frm_duplicacy As frmDuplicacy

    ''' <summary>
    ''' Shared balloon tooltip handed to ShowToolTip by callers.
    ''' </summary>
    Public TT As New CBalloonToolTip
    ''' <summary>
    ''' Of these year flags, only glb_Reg2011 is set in this module, by CheckSettingsMU2011 after a
    ''' successful key match.
    ''' </summary>
    Public glb_Reg2008 As Boolean = False
    Public glb_Reg2009 As Boolean = False
    Public glb_Reg2010 As Boolean = False
    Public glb_Reg2011 As Boolean = False
    ''' <summary>
    ''' Key string for every BackUP.enc encryption and decryption; DES needs its ASCII bytes to be
    ''' exactly eight long, and the same bytes also serve as the IV, so changing it makes existing
    ''' encrypted files unreadable.
    ''' </summary>
    Public DecCode As String = ""

    ''' <summary>
    ''' When True, SaveNoOfUser and getUserNoFromFile work in a fixed settings folder under Program
    ''' Files on the system drive instead of the startup folder.
    ''' </summary>
    Public IsCombo As Boolean = False
    Public LPath As String = ""
    Public SPath As String = ""

    Public RegistrationId As String = ""
    ''' <summary>
    ''' Settings folder under the startup path, built once when the module is first used.
    ''' </summary>
    Public XMLFilePath As String = System.Windows.Forms.Application.StartupPath + "\Settings"

    '================= variable declaration ...................
    Public Glb_Updte As Boolean = False
    Public Global_MaxVer As Integer = 1
    Public Global_MinVer As Integer = 0
    Public Global_DatabaseVer_new As Double = 1.0
    ''' <summary>
    ''' Set to True by CheckXBRLType when its configuration file is missing; while it is False, an
    ''' unrecognised configuration value there ends the process.
    ''' </summary>
    Public RunFlag As Boolean = False
    ''' <summary>
    ''' Reads proxy host, port, user name and password from Settings\proxySetting.xml under the
    ''' given folder. With no file the outputs become empty strings and 0. Any error, such as a
    ''' missing element, is swallowed after whichever outputs were already assigned, so callers
    ''' should pre-set their variables, as IsInternetAvailable does.
    ''' </summary>
    Public Sub getproxySetting(ByVal path As String, ByRef name As String, ByRef port As Integer, ByRef uname As String, ByRef pwd As String)
        Dim newPath As String = path & "\Settings\proxySetting.xml"
        Try
            If System.IO.File.Exists(newPath) Then
                Dim doc As New XmlDocument
                doc.Load(newPath)
                name = doc.SelectSingleNode("root/name").InnerXml
                ' Val parses leading digits only, so "8080" gives 8080 and a non-numeric port
                ' gives 0, which IsInternetAvailable treats as no proxy.
                port = Val(doc.SelectSingleNode("root/port").InnerXml)
                uname = doc.SelectSingleNode("root/username").InnerXml
                pwd = doc.SelectSingleNode("root/password").InnerXml
            Else
                name = ""
                port = 0
                uname = ""
                pwd = ""
            End If
        Catch ex As Exception

        End Try
    End Sub
    ''''' This function Convert literal String to Number  '''''''
    '''''''''' also used in th script  (frm_Script_With_Code)
    Private Function ConvertTextToAsciiDigits(ByVal text As String) As String
        ' Writes each ASCII byte of the text as a decimal number padded to at least two digits;
        ' "a1" has bytes 97 and 49 and so gives "9749". Bytes of 100 and above give three digits,
        ' so the output length varies with content.
        Dim result As New StringBuilder()
        For Each chr As Byte In System.Text.Encoding.ASCII.GetBytes(text)
            result.Append(chr.ToString("00"))
        Next
        Return result.ToString()
    End Function

    'This is extern function which c++ dll .............   
    Public Declare Function GetHardDiskId Lib "HDisk.dll" Alias "GetHardDiskId" () As Long
    ''' <summary>
    ''' Builds the machine id from whichever helper components sit beside the program. The native
    ''' hdisk.dll wins over VBHDisk.dll, but a present ExpressDisk.dll and then MacDisk.dll each
    ''' overwrite what came before, so the last available source decides the id. If no source
    ''' applies the result is an empty string.
    ''' </summary>
    Public Function GetRegistrationId() As String
        Dim hardDiskID As String = ""

        If System.IO.File.Exists(System.Windows.Forms.Application.StartupPath + "\hdisk.dll") Then
            Try
                ' The native Long result becomes a decimal string through implicit conversion; a
                ' load or call failure leaves the id empty.
                hardDiskID = GetHardDiskId()
            Catch ex As Exception

            End Try
        ElseIf System.IO.File.Exists(AppDomain.CurrentDomain.BaseDirectory + "\VBHDisk.dll") Then
            Dim harddiskno As New DllHardDiskNumber.HardDiskNumber
            ' The helper's serial is trimmed, uppercased and turned into 16 digits by
            ' fnTextToNumber. This existence check uses the application domain base directory
            ' while the others use the startup path.
            hardDiskID = fnTextToNumber(UCase(Trim(harddiskno.getHardDiskNumber())))
        End If
        If System.IO.File.Exists(System.Windows.Forms.Application.StartupPath + "\ExpressDisk.dll") Then
            Try
                Dim arr(0) As String
                arr(0) = "EXPRESS_AUTH_KEY_PLACEHOLDER"
                Dim obj As New Express.BasicAuth(arr)
                ' Replaces any id found above; a failure is shown to the user and keeps the
                ' earlier id.
                hardDiskID = obj.getHashType()
            Catch ex As Exception
                MsgBox(ex.Message)
            End Try
        End If
        If System.IO.File.Exists(System.Windows.Forms.Application.StartupPath + "\MacDisk.dll") Then
            Dim mnInterface As NetworkInterface() = NetworkInterface.GetAllNetworkInterfaces()
            ' MacDisk.dll is read as text holding an expected adapter address, lowercased with
            ' hyphens removed, so "00-1A-2B-3C-4D-5E" becomes "001a2b3c4d5e", the same form
            ' PhysicalAddress.ToString gives after lowercasing.
            Dim macAddr As String = File.ReadAllText(System.Windows.Forms.Application.StartupPath + "\MacDisk.dll").Trim.ToLower().Trim().Replace("-", "")
            ' Cleared first so that an address matching no local adapter yields an empty id rather
            ' than one from an earlier source.
            hardDiskID = ""
            For i As Integer = 0 To mnInterface.Length - 1
                If mnInterface(i).GetPhysicalAddress().ToString().ToLower().Trim() = macAddr Then
                    ' The stored address text, not the adapter bytes, is encoded; for "001a" the
                    ' digits are "48484997".
                    hardDiskID = ConvertTextToAsciiDigits(macAddr).TrimStart("0"c)
                    Exit For
                End If
            Next
        End If
        Return hardDiskID
    End Function

    ''' <summary>
    ''' Treats the connection as available when a small file can be downloaded into Temp, using the
    ''' proxy settings if configured; if the download throws, a ping to a fixed host decides
    ''' instead. Any other failure returns False.
    ''' </summary>
    Public Function IsInternetAvailable() As Boolean
        Dim ProxyDnsName As String = ""
        Dim ProxyPortNo As Integer = 0
        Dim cnt As Integer = 0
        Try
            Dim client As New System.Net.WebClient
            If Directory.Exists(Application.StartupPath + "\Temp") = False Then
                Directory.CreateDirectory(Application.StartupPath + "\Temp")
            End If
            ' Picks the first CheckNet<n>.xml name that is free or whose stale copy can be
            ' deleted; a locked file moves on to the next number, so with CheckNet0.xml locked and
            ' CheckNet1.xml absent, cnt ends at 1.
            Do While True
                If System.IO.File.Exists(System.Windows.Forms.Application.StartupPath & "/Temp/CheckNet" + cnt.ToString + ".xml") Then
                    Try
                        System.IO.File.Delete(System.Windows.Forms.Application.StartupPath & "/Temp/CheckNet" + cnt.ToString + ".xml")
                        Exit Do
                    Catch ex As Exception
                        cnt = cnt + 1
                    End Try
                Else
                    Exit Do
                End If
            Loop

            Try

                Dim user As String = ""
                Dim pass As String = ""
                ' The variables above are pre-set, so a swallowed error inside getproxySetting
                ' still leaves an empty host and port 0, meaning no proxy.
                getproxySetting(System.Windows.Forms.Application.StartupPath, ProxyDnsName, ProxyPortNo, user, pass)
                ' A proxy is used only with both a host name and a positive port.
                If ProxyDnsName.Length > 0 And ProxyPortNo > 0 Then
                    Dim proxy As New System.Net.WebProxy("http://" + ProxyDnsName + ":" & ProxyPortNo)
                    ' Explicit credentials need both a user name and a password; otherwise the
                    ' process's default credentials go to the proxy.
                    If user <> "" And pass <> "" Then
                        WriteLog("Proxy Setting Applied with Uname And Password")
                        Dim networkCredentials As New System.Net.NetworkCredential(user, pass)
                        proxy.Credentials = networkCredentials
                    Else
                        WriteLog("Proxy Setting Applied without Uname And Password")
                        proxy.Credentials = System.Net.CredentialCache.DefaultCredentials
                    End If
                    client.Proxy = proxy
                Else
                    WriteLog("Proxy Setting not required...")
                End If
                ' This setting is process-wide and affects service points created afterwards for
                ' any request, not only this download.
                System.Net.ServicePointManager.Expect100Continue = False
                ' Only the existence of the downloaded file, checked below, is used as the success
                ' signal; its content is not read.
                client.DownloadFile("http://www.vendor.example/LiveUpdate/CheckNet.xml", System.Windows.Forms.Application.StartupPath & "/Temp/CheckNet" + cnt.ToString + ".xml")
                client = Nothing

            Catch ex As Exception
                WriteLog("Exception Occured in  Checking Internet Connection..." + vbNewLine + ex.Message)
                ' Fallback path: only a Success status from the ping counts as online, and its
                ' result returns straight away without the file check below.
                Try
                    Dim CheckMe As New Ping
                    Dim Response As IPStatus
                    Response = CheckMe.Send("ip.vendor.example").Status
                    If Response = IPStatus.Success Then
                        Return True
                    Else
                        Return False
                    End If
                Catch exx As Exception
                    WriteLog("Error occur in IsInternetAvailable " + vbNewLine + ex.Message)
                    Return False
                End Try
            End Try

            System.GC.Collect()
            ' Reached only after a download that did not throw, so an existing file here means the
            ' request completed.
            If System.IO.File.Exists(System.Windows.Forms.Application.StartupPath + "/Temp/CheckNet" + cnt.ToString + ".xml") Then
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            Return False
        End Try

    End Function
    ''' <summary>
    ''' Rewrites the encrypted user file BackUP.enc with the current glb_NoofUser and the given text
    ''' inside the ul element. The text is inserted raw, so it must already be well-formed XML;
    ''' CheckPreviousUserList later reads uln elements from it. The plain intermediate file is
    ''' written, encrypted with DecCode and then deleted; errors show a generic message.
    ''' </summary>
    Public Sub CreateUserFile(Optional ByVal sn As String = "")
        Try
            If System.IO.File.Exists(Application.StartupPath + "\BackUp.dll") Then
                Try
                    System.IO.File.Delete(Application.StartupPath + "\BackUp.dll")
                Catch ex As Exception

                End Try
            End If
            Dim openfile As StreamWriter
            Dim sb As New System.Text.StringBuilder()
            sb.Append("<root>" & vbCrLf)
            sb.Append("<no>" & glb_NoofUser.ToString & "</no>" & vbCrLf)
            sb.Append("<ul>" & sn & "</ul>" & vbCrLf)
            sb.Append("</root>" & vbCrLf)
            openfile = New StreamWriter(Application.StartupPath + "\BackUp.dll")
            openfile.Write(sb.ToString)
            openfile.Close()
            openfile.Dispose()

            ' The old encrypted file must be removed first because EncryptFile opens its output
            ' with OpenOrCreate, which does not truncate; a longer old file would keep trailing
            ' bytes and break decryption.
            If System.IO.File.Exists(Application.StartupPath + "\BackUP.enc") Then
                Try
                    System.IO.File.Delete(Application.StartupPath + "\BackUP.enc")
                Catch ex As Exception
                    MessageBox.Show("Error in saving settings")
                End Try
            End If
            ' If encryption fails, EncryptFile deletes both files, so this can leave no user file
            ' at all; File.Delete below does not throw for a file that is already gone.
            EncryptFile(Application.StartupPath + "\BackUp.dll", Application.StartupPath + "\BackUP.enc", DecCode)

            System.IO.File.Delete(Application.StartupPath + "\BackUp.dll")
        Catch ex As Exception
            MessageBox.Show("Error in saving settings")
        End Try
    End Sub
    ''' <summary>
    ''' Binds the given tooltip to WebTextBox or WebComboBox controls, copies style, title, text,
    ''' icon and pop-up mode onto it, creates it on the control's window handle and shows it at the
    ''' control's centre, for example at (100, 12) for a 200 by 24 control. Reading Handle creates
    ''' the control's window if it does not have one yet.
    ''' </summary>
    Public Sub ShowToolTip(ByRef ControlName As Windows.Forms.Control, ByRef ToolTip As CBalloonToolTip, Optional ByVal Title As String = "Title", Optional ByVal TipText As String = "Sample Text", Optional ByVal TipIcon As CBalloonToolTip.ttIconType = CBalloonToolTip.ttIconType.TTIconError, Optional ByVal Style As CBalloonToolTip.ttStyleEnum = CBalloonToolTip.ttStyleEnum.TTBalloon, Optional ByVal PopUpOnDimand As Boolean = True)
        If TypeOf (ControlName) Is WebTextBox Then
            Dim obj As New WebTextBox
            CType(ControlName, WebTextBox).BaloonToolTip = ToolTip

        End If

        If TypeOf (ControlName) Is WebComboBox Then
            Dim obj As New WebComboBox
            CType(ControlName, WebComboBox).BaloonToolTip = ToolTip
        End If

        ToolTip.Style = Style
        ToolTip.Title = Title
        ToolTip.TipText = TipText
        ToolTip.Icon = CType(TipIcon, CBalloonToolTip.ttIconType)
        ToolTip.PopupOnDemand = PopUpOnDimand
        ToolTip.CreateToolTip(ControlName.Handle.ToInt32)
        ToolTip.Show(ControlName.Width / 2, ControlName.Height / 2, ControlName.Handle.ToInt32)
    End Sub

    ''' <summary>
    ''' Reads the first UConfig element from Settings\WINa86pz.dll, which is parsed as XML, and
    ''' compares its trimmed text with two fixed codes. The first code logs and ends the process,
    ''' the second selects the multi-user type, and anything else ends the process with a critical
    ''' message unless RunFlag is already True. A missing file sets RunFlag to True instead. No
    ''' Return statement is reached, so the function yields False.
    ''' </summary>
    Public Function CheckXBRLType() As Boolean
        Dim path As String
        Dim xml As XmlDocument
        Dim XBRLType_No As String = ""
        Dim XBRLType As String = ""
        If System.IO.File.Exists(System.Windows.Forms.Application.StartupPath + "\Settings\WINa86pz.dll") Then
            xml = New XmlDocument
            Try
                Try
                    ' A load failure is swallowed; the empty document then has no UConfig element,
                    ' Item(0) is Nothing, and the outer Catch absorbs the resulting exception,
                    ' leaving XBRL.Type unchanged.
                    xml.Load(System.Windows.Forms.Application.StartupPath + "\Settings\WINa86pz.dll")
                Catch ex As Exception

                End Try


                XBRLType_No = xml.GetElementsByTagName("UConfig").Item(0).InnerText.Trim
                ' The comparison is exact and case-sensitive after trimming, so any other spelling
                ' falls to the final branch.
                If XBRLType_No = "bheubdl59jgfd" Then
                    XBRLType = "SingleUser"
                    XBRL.Type = XBRL.XBRLType.SingleUser
                    WriteLog("Single User : Application will exit.")
                    End
                ElseIf XBRLType_No = "qfzqj76me23bp" Then
                    XBRLType = "MultiUser"
                    XBRL.Type = XBRL.XBRLType.MultiuserNew
                Else
                    If RunFlag = False Then
                        MsgBox("Unable to Load Configuration Setting." + vbNewLine + "Please Contact to Vendor or Reinstall Product." + vbNewLine + vbNewLine + "Application Terminated.", MsgBoxStyle.Critical, "Configuration Error # 00UW349")
                        End
                        XBRL.Type = XBRL.XBRLType.XBRLEmpty
                    End If
                End If
            Catch ex As Exception
            End Try
        Else
            ' Later calls made while this flag is True skip the termination for an unrecognised
            ' code.
            RunFlag = True
        End If
    End Function

    ''' <summary>
    ''' Encrypts a whole file with DES, using the ASCII bytes of sKey as both key and IV; the
    ''' provider's default CBC mode with PKCS7 padding rounds the output up to the next 8-byte
    ''' block, so a 20-byte input becomes 24 bytes and a 16-byte input also 24. On any failure both
    ''' the input and the output file are deleted, so callers lose their plain copy too.
    ''' </summary>
    Public Sub EncryptFile(ByVal sInputFilename As String, ByVal sOutputFilename As String, ByVal sKey As String)
        Dim fsInput As FileStream = Nothing
        Dim fsEncrypted As FileStream = Nothing
        Try
            fsInput = New FileStream(sInputFilename, FileMode.Open, FileAccess.Read)
            ' OpenOrCreate keeps the existing file length, which is why CreateUserFile and
            ' SaveNoOfUser delete the old output before calling this.
            fsEncrypted = New FileStream(sOutputFilename, FileMode.OpenOrCreate, FileAccess.Write)
            Dim DES As New DESCryptoServiceProvider()
            ' DES rejects a key that is not exactly 8 bytes, which lands in the Catch and deletes
            ' both files.
            DES.Key = System.Text.Encoding.ASCII.GetBytes(sKey)
            DES.IV = System.Text.Encoding.ASCII.GetBytes(sKey)
            Dim desencrypt As ICryptoTransform = DES.CreateEncryptor()
            Dim cryptostream As New CryptoStream(fsEncrypted, desencrypt, CryptoStreamMode.Write)
            ' The upper bound is Length - 1, giving exactly Length bytes; the whole file is read
            ' in one call, so its size must fit in memory.
            Dim bytearrayinput(fsInput.Length - 1) As Byte
            fsInput.Read(bytearrayinput, 0, bytearrayinput.Length)
            cryptostream.Write(bytearrayinput, 0, bytearrayinput.Length)
            ' Closing the CryptoStream writes the final padded block and closes the output stream
            ' under it; without this the last block would be missing.
            cryptostream.Close()
            cryptostream = Nothing
            fsInput.Close()
            fsEncrypted.Close()
            fsEncrypted = Nothing
            desencrypt = Nothing
            bytearrayinput = Nothing
        Catch ex As Exception
            Try
                If fsInput IsNot Nothing Then fsInput.Close()
                If fsEncrypted IsNot Nothing Then fsEncrypted.Close()
            Catch
            End Try
            ' The plain input is removed on failure as well, so no unencrypted copy is left
            ' behind.
            If System.IO.File.Exists(sInputFilename) Then
                Try
                    System.IO.File.Delete(sInputFilename)
                Catch
                End Try
            End If


            If System.IO.File.Exists(sOutputFilename) Then
                Try
                    System.IO.File.Delete(sOutputFilename)
                Catch
                End Try
            End If

        End Try

    End Sub

    ''' <summary>
    ''' Decrypts sInputFilename to a text file at sOutputFilename with the same key and IV scheme as
    ''' EncryptFile, reading the plaintext as text and writing it through a StreamWriter that
    ''' creates or overwrites the output. A wrong key or damaged file usually fails the padding
    ''' check; the error is shown in a message box and the output may be missing or partial.
    ''' </summary>
    Public Sub DecryptFile(ByVal sInputFilename As String, ByVal sOutputFilename As String, ByVal sKey As String)
        Dim fsread As FileStream = Nothing
        Try
            Dim DES As New DESCryptoServiceProvider()
            DES.Key = System.Text.Encoding.ASCII.GetBytes(sKey)
            DES.IV = System.Text.Encoding.ASCII.GetBytes(sKey)
            fsread = New FileStream(sInputFilename, FileMode.Open, FileAccess.Read)
            Dim desdecrypt As ICryptoTransform = DES.CreateDecryptor()

            Dim cryptostreamDecr As New CryptoStream(fsread, desdecrypt, CryptoStreamMode.Read)
            Dim sw As New StreamWriter(sOutputFilename)
            sw.Write(New StreamReader(cryptostreamDecr).ReadToEnd)
            sw.Flush()
            sw.Close()
            fsread.Close()
            cryptostreamDecr.Close()
            fsread.Dispose()
            fsread = Nothing
            desdecrypt = Nothing
            cryptostreamDecr = Nothing

        Catch ex As Exception
            If fsread IsNot Nothing Then fsread.Close()
            MsgBox(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Decrypts a file to a string with the EncryptFile key scheme and returns an empty string on
    ''' any failure. Callers pass the result to XmlDocument.LoadXml, which throws on empty text, so
    ''' a failed decryption surfaces in the caller's own Catch, as in getMaxUser and
    ''' CheckPreviousUserList.
    ''' </summary>
    Public Function DecryptFile(ByVal sInputFilename As String, ByVal sKey As String) As String
        Dim RetVal As String = ""
        Dim fsread As FileStream = Nothing
        Try

            Dim DES As New DESCryptoServiceProvider()
            DES.Key = System.Text.Encoding.ASCII.GetBytes(sKey)
            DES.IV = System.Text.Encoding.ASCII.GetBytes(sKey)
            fsread = New FileStream(sInputFilename, FileMode.Open, FileAccess.Read)
            Dim desdecrypt As ICryptoTransform = DES.CreateDecryptor()
            Dim cryptostreamDecr As New CryptoStream(fsread, desdecrypt, CryptoStreamMode.Read)
            Dim reader As New StreamReader(cryptostreamDecr)
            RetVal = reader.ReadToEnd
            fsread.Close()
            fsread.Dispose()
            fsread = Nothing
            reader.Close()
            desdecrypt = Nothing
            cryptostreamDecr.Close()
            cryptostreamDecr = Nothing


        Catch ex As Exception
            If fsread IsNot Nothing Then fsread.Close()
        End Try
        Return RetVal

    End Function

    ''' <summary>
    ''' Acts only when the shared license type is multi-user; CreateStartUpinProgramFiles is reached
    ''' only from the Catch, that is when the type check or DeleteStartUpinProgramFiles throws,
    ''' after the error is shown.
    ''' </summary>
    Public Sub createStartupPath()
        Try
            If RemoteClass.XBRL.Type = XBRL.XBRLType.MultiUser Then
                Call DeleteStartUpinProgramFiles()
            End If
        Catch ex As Exception
            MsgBox(ex.Message, , "4.1111")
            Call CreateStartUpinProgramFiles()
        End Try
    End Sub

    ''' <summary>
    ''' Reads the multi-user settings .ini into one string with line breaks dropped, slices the
    ''' activation id from it and compares it with GActKey. A match refreshes RegistrationId, pushes
    ''' CDId, ActId and that id into the shared license through setServerInformation and sets
    ''' glb_Reg2011; a missing id or a mismatch returns False without touching the license.
    ''' </summary>
    Public Function CheckSettingsMU2011(ByVal GActKey As String) As Boolean

        Dim myReader As StreamReader
        Dim Text As String


        ' For strings, comparing with Nothing is also True for an empty string, so an empty ActId
        ' takes this first branch too.
        If ActId = Nothing Then
            If System.IO.File.Exists(System.Windows.Forms.Application.StartupPath + "\Settings\XBRLSetingsMU2012.ini") = True Then

                myReader = New StreamReader(System.Windows.Forms.Application.StartupPath + "\Settings\XBRLSetingsMU2012.ini")
                While myReader.Peek <> -1
                    Text += myReader.ReadLine
                End While
                ' Mid returns only what exists, so a 45-character text yields its characters 38 to
                ' 45, and a text shorter than 38 yields an empty id.
                ActId = Mid(Text, 38, 20)
                myReader.Close()
                myReader.Dispose()
                myReader = Nothing

            End If
        Else
            If System.IO.File.Exists(System.Windows.Forms.Application.StartupPath + "\Settings\XBRLSetingsMU2012.ini") = True Then

                myReader = New StreamReader(System.Windows.Forms.Application.StartupPath + "\Settings\XBRLSetingsMU2012.ini")
                While myReader.Peek <> -1
                    Text += myReader.ReadLine
                End While
                myReader.Close()
                myReader.Dispose()
                myReader = Nothing
                ' Once ActId is set, the re-read uses a different window, 17 characters from
                ' position 36, and overwrites it.
                ActId = Mid(Text, 36, 17)

            End If
        End If
        If ActId = Nothing Then
            Return False
        Else

            If ActId <> GActKey Then
                Return False
            Else
                ' The registration id is recomputed from the current machine at every successful
                ' check.
                RegistrationId = GetRegistrationId()

                setServerInformation(CDId, ActId, RegistrationId, 2011)
                glb_Reg2011 = True
                Return True

            End If

        End If
    End Function

    ''' <summary>
    ''' Resets the shared license to base values, reloads glb_NoofUser with getMaxUser, then chooses
    ''' limits by the numeric value of the CD key. The ElseIf chain stops at the first range
    ''' containing the key, and a key in no range keeps the values set above. For example, CD key
    ''' 776800 falls in 776750 to 777170, giving MaxYearAllowed 9999, MaxYearAllowed_New 2013,
    ''' product type 0 and MaxUsersAllowed equal to glb_NoofUser.
    ''' </summary>
    Private Sub setServerInformation(ByVal cdid1 As String, ByVal Actid1 As String, ByVal Registrationid1 As String, ByVal maxyearallowed As Short)
        Dim i As Integer
        XBRL.CDKey = cdid1
        XBRL.RegistrationID = Registrationid1
        XBRL.ActivationKey = Actid1
        XBRL.MaxCompaniesAllowed = 0
        XBRL.ServerName = System.Environment.MachineName
        XBRL.Type = 2
        XBRL.Version = 1
        ' Must run before the range checks, since several branches copy glb_NoofUser into
        ' MaxUsersAllowed.
        getMaxUser()
        ' Val reads leading digits only, so "765432" gives 765432 while a key starting "76A" gives
        ' 76 and matches no range. The first ranges set a fixed MaxYearAllowed with per-year
        ' activation flags and user limits of 5 or 2.
        If Val(XBRL.CDKey) >= 765001 And Val(XBRL.CDKey) < 766001 Then  'cd 6 digit
            XBRL.MaxCompaniesAllowed = 0
            XBRL.MaxYearAllowed = 2011
            XBRL.Is2011Activated = True
            XBRL.ProductType = 0
            XBRL.Is2012Activated = False
            XBRL.MaxUsersAllowed = 5

        ElseIf Val(XBRL.CDKey) >= 774001 And Val(XBRL.CDKey) < 774650 Then
            XBRL.MaxCompaniesAllowed = 0
            XBRL.MaxYearAllowed = 2012
            XBRL.ProductType = 0
            XBRL.Is2011Activated = True
            XBRL.Is2012Activated = True
            XBRL.MaxUsersAllowed = 2
        ElseIf Val(XBRL.CDKey) >= 776000 And Val(XBRL.CDKey) < 776750 Then
            XBRL.MaxCompaniesAllowed = 0
            XBRL.MaxYearAllowed = 2012
            XBRL.ProductType = 0
            XBRL.Is2011Activated = True
            XBRL.Is2012Activated = True
            XBRL.MaxUsersAllowed = 5

        ElseIf Val(XBRL.CDKey) >= 782001 And Val(XBRL.CDKey) < 782550 Then
            XBRL.MaxCompaniesAllowed = 0
            XBRL.MaxYearAllowed = 2012
            XBRL.ProductType = 2
            XBRL.Is2011Activated = True
            XBRL.Is2012Activated = True
            XBRL.MaxUsersAllowed = 5

        ElseIf Val(XBRL.CDKey) >= 780001 And Val(XBRL.CDKey) < 780550 Then
            XBRL.MaxCompaniesAllowed = 0
            XBRL.MaxYearAllowed = 2012
            XBRL.ProductType = 2
            XBRL.Is2011Activated = True
            XBRL.Is2012Activated = True
            XBRL.MaxUsersAllowed = 2

        ElseIf Val(XBRL.CDKey) >= 786001 And Val(XBRL.CDKey) < 786550 Then
            XBRL.MaxCompaniesAllowed = 0
            XBRL.MaxYearAllowed = 2012
            XBRL.ProductType = 1
            XBRL.Is2011Activated = True
            XBRL.Is2012Activated = True
            XBRL.MaxUsersAllowed = 2

        ElseIf Val(XBRL.CDKey) >= 788001 And Val(XBRL.CDKey) < 788550 Then
            XBRL.MaxCompaniesAllowed = 0
            XBRL.MaxYearAllowed = 2012
            XBRL.ProductType = 1
            XBRL.Is2011Activated = True
            XBRL.Is2012Activated = True
            XBRL.MaxUsersAllowed = 5

            'for key_range = 3 digit (913)
        ElseIf Val(XBRL.CDKey) >= 774650 And Val(XBRL.CDKey) < 775030 Then
            XBRL.MaxCompaniesAllowed = 0
            XBRL.MaxYearAllowed = 9999
            XBRL.MaxYearAllowed_New = 2013
            XBRL.ProductType = 0
            XBRL.IsActivatedForAllYears = True
            XBRL.MaxUsersAllowed = 2

        ElseIf Val(XBRL.CDKey) >= 776750 And Val(XBRL.CDKey) < 777170 Then
            XBRL.MaxCompaniesAllowed = 0
            XBRL.MaxYearAllowed = 9999
            XBRL.MaxYearAllowed_New = 2013
            XBRL.ProductType = 0
            XBRL.IsActivatedForAllYears = True
            XBRL.MaxUsersAllowed = glb_NoofUser

        ElseIf Val(XBRL.CDKey) >= 780550 And Val(XBRL.CDKey) < 780805 Then
            XBRL.MaxCompaniesAllowed = 0
            XBRL.MaxYearAllowed = 9999
            XBRL.MaxYearAllowed_New = 2013
            XBRL.ProductType = 2
            XBRL.IsActivatedForAllYears = True
            XBRL.MaxUsersAllowed = 2

        ElseIf Val(XBRL.CDKey) >= 782550 And Val(XBRL.CDKey) < 782810 Then
            XBRL.MaxCompaniesAllowed = 0
            XBRL.MaxYearAllowed = 9999
            XBRL.MaxYearAllowed_New = 2013
            XBRL.ProductType = 2
            XBRL.IsActivatedForAllYears = True
            XBRL.MaxUsersAllowed = glb_NoofUser
            'for key_range = 4 digit (914)
        ElseIf Val(XBRL.CDKey) >= 775030 And Val(XBRL.CDKey) < 776001 Then
            XBRL.MaxCompaniesAllowed = 0
            XBRL.MaxYearAllowed = 9999
            XBRL.MaxYearAllowed_New = 2014
            XBRL.ProductType = 0
            XBRL.IsActivatedForAllYears = True
            XBRL.MaxUsersAllowed = 2
        ElseIf Val(XBRL.CDKey) >= 777170 And Val(XBRL.CDKey) < 778001 Then
            XBRL.MaxCompaniesAllowed = 0
            XBRL.MaxYearAllowed = 9999
            XBRL.MaxYearAllowed_New = 2014
            XBRL.ProductType = 0
            XBRL.IsActivatedForAllYears = True
            XBRL.MaxUsersAllowed = glb_NoofUser
        ElseIf Val(XBRL.CDKey) >= 780805 And Val(XBRL.CDKey) < 780805 Then
            XBRL.MaxCompaniesAllowed = 0
            XBRL.MaxYearAllowed = 9999
            XBRL.MaxYearAllowed_New = 2014
            XBRL.ProductType = 2
            XBRL.IsActivatedForAllYears = True
            XBRL.MaxUsersAllowed = 2
        ElseIf Val(XBRL.CDKey) >= 782810 And Val(XBRL.CDKey) < 782930 Then
            XBRL.MaxCompaniesAllowed = 0
            XBRL.MaxYearAllowed = 9999
            XBRL.MaxYearAllowed_New = 2014
            XBRL.ProductType = 2
            XBRL.IsActivatedForAllYears = True
            XBRL.MaxUsersAllowed = glb_NoofUser
        ElseIf Val(XBRL.CDKey) >= 786550 And Val(XBRL.CDKey) < 786830 Then
            XBRL.MaxCompaniesAllowed = 0
            XBRL.MaxYearAllowed = 9999
            XBRL.MaxYearAllowed_New = 2014
            XBRL.ProductType = 1
            XBRL.IsActivatedForAllYears = True
            XBRL.MaxUsersAllowed = 2
        ElseIf Val(XBRL.CDKey) >= 788550 And Val(XBRL.CDKey) < 788820 Then
            XBRL.MaxCompaniesAllowed = 0
            XBRL.MaxYearAllowed = 9999
            XBRL.MaxYearAllowed_New = 2014
            XBRL.ProductType = 1
            XBRL.IsActivatedForAllYears = True
            XBRL.MaxUsersAllowed = glb_NoofUser
            'for key_range = 5 digit (915)
        ElseIf Val(XBRL.CDKey) >= 786830 And Val(XBRL.CDKey) < 787040 Then
            XBRL.MaxCompaniesAllowed = 0
            XBRL.MaxYearAllowed = 9999
            XBRL.MaxYearAllowed_New = 2015
            XBRL.ProductType = 0
            XBRL.IsActivatedForAllYears = True
            XBRL.MaxUsersAllowed = 2
        ElseIf Val(XBRL.CDKey) >= 780805 And Val(XBRL.CDKey) < 781040 Then
            XBRL.MaxCompaniesAllowed = 0
            XBRL.MaxYearAllowed = 9999
            XBRL.MaxYearAllowed_New = 2015
            XBRL.ProductType = 0
            XBRL.IsActivatedForAllYears = True
            XBRL.MaxUsersAllowed = glb_NoofUser
        ElseIf Val(XBRL.CDKey) >= 353200 And Val(XBRL.CDKey) < 353270 Then 'range 924
            XBRL.MaxCompaniesAllowed = 0
            XBRL.MaxYearAllowed = 9999
            XBRL.MaxYearAllowed_New = 2015
            XBRL.ProductType = 3
            XBRL.IsActivatedForAllYears = True
            XBRL.MaxUsersAllowed = 2
        ElseIf Val(XBRL.CDKey) >= 351500 And Val(XBRL.CDKey) < 351570 Then 'range 924
            XBRL.MaxCompaniesAllowed = 0
            XBRL.MaxYearAllowed = 9999
            XBRL.MaxYearAllowed_New = 2015
            XBRL.ProductType = 3
            XBRL.IsActivatedForAllYears = True
            XBRL.MaxUsersAllowed = glb_NoofUser
        ElseIf Val(XBRL.CDKey) >= 787040 And Val(XBRL.CDKey) < 788001 Then
            XBRL.MaxCompaniesAllowed = 0
            XBRL.MaxYearAllowed = 9999
            XBRL.MaxYearAllowed_New = 2016
            XBRL.ProductType = 0
            XBRL.IsActivatedForAllYears = True
            XBRL.MaxUsersAllowed = 2
        ElseIf Val(XBRL.CDKey) >= 781040 And Val(XBRL.CDKey) < 781300 Then
            XBRL.MaxCompaniesAllowed = 0
            XBRL.MaxYearAllowed = 9999
            XBRL.MaxYearAllowed_New = 2016
            XBRL.ProductType = 0
            XBRL.IsActivatedForAllYears = True
            XBRL.MaxUsersAllowed = glb_NoofUser
        ElseIf Val(XBRL.CDKey) >= 353270 And Val(XBRL.CDKey) < 354100 Then 'range 925
            XBRL.MaxCompaniesAllowed = 0
            XBRL.MaxYearAllowed = 9999
            XBRL.MaxYearAllowed_New = 2016
            XBRL.ProductType = 3
            XBRL.IsActivatedForAllYears = True
            XBRL.MaxUsersAllowed = 2
        ElseIf Val(XBRL.CDKey) >= 351570 And Val(XBRL.CDKey) < 352400 Then 'range 925
            XBRL.MaxCompaniesAllowed = 0
            XBRL.MaxYearAllowed = 9999
            XBRL.MaxYearAllowed_New = 2016
            XBRL.ProductType = 3
            XBRL.IsActivatedForAllYears = True
            XBRL.MaxUsersAllowed = glb_NoofUser
        ElseIf Val(XBRL.CDKey) >= 350200 And Val(XBRL.CDKey) < 351500 Then 'range 926
            XBRL.MaxCompaniesAllowed = 0
            XBRL.MaxYearAllowed = 9999
            XBRL.MaxYearAllowed_New = 2017
            XBRL.ProductType = 0
            XBRL.IsActivatedForAllYears = True
            XBRL.MaxUsersAllowed = 2
        ElseIf Val(XBRL.CDKey) >= 781300 And Val(XBRL.CDKey) < 782001 Then
            XBRL.MaxCompaniesAllowed = 0
            XBRL.MaxYearAllowed = 9999
            XBRL.MaxYearAllowed_New = 2017
            XBRL.ProductType = 0
            XBRL.IsActivatedForAllYears = True
            XBRL.MaxUsersAllowed = glb_NoofUser
        ElseIf Val(XBRL.CDKey) >= 625001 And Val(XBRL.CDKey) < 625351 Then
            XBRL.MaxCompaniesAllowed = 0
            XBRL.MaxYearAllowed = 9999
            XBRL.MaxYearAllowed_New = 2018
            XBRL.ProductType = 0
            XBRL.IsActivatedForAllYears = True
            XBRL.MaxUsersAllowed = 2
        ElseIf Val(XBRL.CDKey) >= 640001 And Val(XBRL.CDKey) < 640301 Then
            XBRL.MaxCompaniesAllowed = 0
            XBRL.MaxYearAllowed = 9999
            XBRL.MaxYearAllowed_New = 2018
            XBRL.ProductType = 0
            XBRL.IsActivatedForAllYears = True
            XBRL.MaxUsersAllowed = glb_NoofUser
        ElseIf Val(XBRL.CDKey) >= 625351 And Val(XBRL.CDKey) < 625670 Then
            XBRL.MaxCompaniesAllowed = 0
            XBRL.MaxYearAllowed = 9999
            XBRL.MaxYearAllowed_New = 2019
            XBRL.ProductType = 0
            XBRL.IsActivatedForAllYears = True
            XBRL.MaxUsersAllowed = 2
        ElseIf Val(XBRL.CDKey) >= 640301 And Val(XBRL.CDKey) < 640620 Then
            XBRL.MaxCompaniesAllowed = 0
            XBRL.MaxYearAllowed = 9999
            XBRL.MaxYearAllowed_New = 2019
            XBRL.ProductType = 0
            XBRL.IsActivatedForAllYears = True
            XBRL.MaxUsersAllowed = glb_NoofUser
        ElseIf Val(XBRL.CDKey) >= 625670 And Val(XBRL.CDKey) < 625971 Then
            XBRL.MaxCompaniesAllowed = 0
            XBRL.MaxYearAllowed = 9999
            XBRL.MaxYearAllowed_New = 2020
            XBRL.ProductType = 0
            XBRL.IsActivatedForAllYears = True
            XBRL.MaxUsersAllowed = 2
        ElseIf Val(XBRL.CDKey) >= 640620 And Val(XBRL.CDKey) < 640921 Then
            XBRL.MaxCompaniesAllowed = 0
            XBRL.MaxYearAllowed = 9999
            XBRL.MaxYearAllowed_New = 2020
            XBRL.ProductType = 0
            XBRL.IsActivatedForAllYears = True
            XBRL.MaxUsersAllowed = glb_NoofUser
        ElseIf Val(XBRL.CDKey) >= 625971 And Val(XBRL.CDKey) < 626251 Then
            XBRL.MaxCompaniesAllowed = 0
            XBRL.MaxYearAllowed = 9999
            XBRL.MaxYearAllowed_New = 2021
            XBRL.ProductType = 0
            XBRL.IsActivatedForAllYears = True
            XBRL.MaxUsersAllowed = 2
        ElseIf Val(XBRL.CDKey) >= 640921 And Val(XBRL.CDKey) < 641201 Then
            XBRL.MaxCompaniesAllowed = 0
            XBRL.MaxYearAllowed = 9999
            XBRL.MaxYearAllowed_New = 2021
            XBRL.ProductType = 0
            XBRL.IsActivatedForAllYears = True
            XBRL.MaxUsersAllowed = glb_NoofUser
        ElseIf Val(XBRL.CDKey) >= 626251 And Val(XBRL.CDKey) < 626551 Then
            XBRL.MaxCompaniesAllowed = 0
            XBRL.MaxYearAllowed = 9999
            XBRL.MaxYearAllowed_New = 2022
            XBRL.ProductType = 0
            XBRL.IsActivatedForAllYears = True
            XBRL.MaxUsersAllowed = 2
        ElseIf Val(XBRL.CDKey) >= 641201 And Val(XBRL.CDKey) < 641501 Then
            XBRL.MaxCompaniesAllowed = 0
            XBRL.MaxYearAllowed = 9999
            XBRL.MaxYearAllowed_New = 2022
            XBRL.ProductType = 0
            XBRL.IsActivatedForAllYears = True
            XBRL.MaxUsersAllowed = glb_NoofUser
        ElseIf Val(XBRL.CDKey) >= 626551 And Val(XBRL.CDKey) < 626861 Then
            XBRL.MaxCompaniesAllowed = 0
            XBRL.MaxYearAllowed = 9999
            XBRL.MaxYearAllowed_New = 2023
            XBRL.ProductType = 0
            XBRL.IsActivatedForAllYears = True
            XBRL.MaxUsersAllowed = 2
        ElseIf Val(XBRL.CDKey) >= 641501 And Val(XBRL.CDKey) < 641801 Then
            XBRL.MaxCompaniesAllowed = 0
            XBRL.MaxYearAllowed = 9999
            XBRL.MaxYearAllowed_New = 2023
            XBRL.ProductType = 0
            XBRL.IsActivatedForAllYears = True
            XBRL.MaxUsersAllowed = glb_NoofUser
        ElseIf Val(XBRL.CDKey) >= 626861 And Val(XBRL.CDKey) < 627201 Then
            XBRL.MaxCompaniesAllowed = 0
            XBRL.MaxYearAllowed = 9999
            XBRL.MaxYearAllowed_New = 2024
            XBRL.ProductType = 0
            XBRL.IsActivatedForAllYears = True
            XBRL.MaxUsersAllowed = 2
        ElseIf Val(XBRL.CDKey) >= 641801 And Val(XBRL.CDKey) < 642101 Then
            XBRL.MaxCompaniesAllowed = 0
            XBRL.MaxYearAllowed = 9999
            XBRL.MaxYearAllowed_New = 2024
            XBRL.ProductType = 0
            XBRL.IsActivatedForAllYears = True
            XBRL.MaxUsersAllowed = glb_NoofUser
        ElseIf Val(XBRL.CDKey) >= 627201 And Val(XBRL.CDKey) < 627501 Then
            XBRL.MaxCompaniesAllowed = 0
            XBRL.MaxYearAllowed = 9999
            XBRL.MaxYearAllowed_New = 2025
            XBRL.ProductType = 0
            XBRL.IsActivatedForAllYears = True
            XBRL.MaxUsersAllowed = 2
        ElseIf Val(XBRL.CDKey) >= 642101 And Val(XBRL.CDKey) < 642401 Then
            XBRL.MaxCompaniesAllowed = 0
            XBRL.MaxYearAllowed = 9999
            XBRL.MaxYearAllowed_New = 2025
            XBRL.ProductType = 0
            XBRL.IsActivatedForAllYears = True
            XBRL.MaxUsersAllowed = glb_NoofUser
        ElseIf Val(XBRL.CDKey) >= 627501 And Val(XBRL.CDKey) < 630001 Then
            XBRL.MaxCompaniesAllowed = 0
            XBRL.MaxYearAllowed = 9999
            XBRL.MaxYearAllowed_New = 2026
            XBRL.ProductType = 0
            XBRL.IsActivatedForAllYears = True
            XBRL.MaxUsersAllowed = 2
        ElseIf Val(XBRL.CDKey) >= 642401 And Val(XBRL.CDKey) < 650001 Then
            XBRL.MaxCompaniesAllowed = 0
            XBRL.MaxYearAllowed = 9999
            XBRL.MaxYearAllowed_New = 2026
            XBRL.ProductType = 0
            XBRL.IsActivatedForAllYears = True
            XBRL.MaxUsersAllowed = glb_NoofUser
        End If
        ' Logged after every call, whichever range matched, so the log shows the effective user
        ' limit.
        WriteLog("Cd Key. : " + XBRL.CDKey.ToString())
        WriteLog("Reg Id. : " + XBRL.RegistrationID.ToString())
        WriteLog("Max User Allowed. : " + XBRL.MaxUsersAllowed.ToString())
    End Sub
    ''' <summary>
    ''' Appends one line to ServerStartLog.txt in the startup folder, creating it when absent; every
    ''' failure is swallowed so logging cannot stop startup.
    ''' </summary>
    Public Sub WriteLog(ByVal MSG As String)
        Try
            Dim objWriter As New StreamWriter(System.Windows.Forms.Application.StartupPath & "\ServerStartLog.txt", True)
            objWriter.WriteLine(MSG)
            objWriter.Close()
            objWriter.Dispose()
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Decrypts BackUP.enc and, for each uln element, ticks the list-view item whose text matches
    ''' it case-insensitively; a non-blank name with no match is added in upper case and ticked. If
    ''' the file cannot be decrypted or parsed it is deleted and the list keeps what it has; with no
    ''' file, an empty user file is created.
    ''' </summary>
    Public Sub CheckPreviousUserList(ByRef LVW As ListView)

        Dim xml As New XmlDocument
        Dim userlist As XmlNodeList
        Dim isUserInList As Boolean = False
        Dim cnt As Integer = 0
        Dim Child_Cnt As Integer = 0

        Dim ApplicationPath As String = ""

        ApplicationPath = System.Windows.Forms.Application.StartupPath
        If File.Exists(ApplicationPath & "\BackUP.enc") Then
            Try
                xml.LoadXml(DecryptFile(ApplicationPath & "\BackUP.enc", DecCode))
                userlist = xml.GetElementsByTagName("uln")
                For cnt = 0 To userlist.Count - 1
                    isUserInList = False
                    For Child_Cnt = 0 To LVW.Items.Count - 1
                        If userlist.Item(cnt).InnerText.ToUpper = LVW.Items(Child_Cnt).Text.ToUpper Then
                            LVW.Items(Child_Cnt).Checked = True
                            isUserInList = True
                            Exit For
                        End If
                    Next
                    If (Not isUserInList) AndAlso userlist.Item(cnt).InnerText.ToUpper.Trim.Length > 0 Then
                        LVW.Items().Add(userlist.Item(cnt).InnerText.ToUpper)
                        ' After a full inner loop without a match, Child_Cnt equals the old item
                        ' count, which is the index of the item just added; with 3 existing items
                        ' the new one sits at index 3.
                        LVW.Items(Child_Cnt).Checked = True
                    End If
                Next
            Catch ex As Exception
                ' A damaged or undecryptable file is discarded, so the stored user list is lost
                ' rather than retried.
                Dim fi1 As New FileInfo(ApplicationPath & "\BackUP.enc")
                If fi1.Exists Then
                    fi1.Delete()
                End If
                fi1 = Nothing
                Exit Sub
            End Try
        Else
            ' CreateUserFile with no argument writes the current count and an empty ul element.
            CreateUserFile()
            Exit Sub
        End If
    End Sub
    ''' <summary>
    ''' Derives the expected activation key from the settings .ini and this machine. The file's
    ''' lines are joined; with at least 17 characters, the first 20 become CDId and their first six
    ''' Glb_CDKey. Three six-character groups starting at positions 1, 8 and 15 are scrambled with
    ''' parameters chosen by the numeric six-digit prefix, then getHScramble mixes them with the
    ''' registration id. A missing file, shorter text or a prefix in no range returns an empty
    ''' string.
    ''' </summary>
    Public Function GetActKey2011() As String
        Dim myReader As StreamReader
        Dim Text As String = ""


        Dim Ky3 As String
        Dim Ky4 As String
        Dim Ky5 As String
        Dim ActKey As String = ""
        Dim reg_id As String = ""
        If System.IO.File.Exists(System.Windows.Forms.Application.StartupPath + "\Settings\XBRLSetingsMU2012.ini") = False Then
            ActKey = ""
        Else
            myReader = New StreamReader(System.Windows.Forms.Application.StartupPath + "\Settings\XBRLSetingsMU2012.ini")
            While myReader.Peek <> -1
                Text += myReader.ReadLine
            End While

            myReader.Close()
            myReader.Dispose()
            myReader = Nothing
            ' Loads glb_NoofUser before the range checks because some ranges feed it into the
            ' third group.
            getMaxUser()
            If Text.Length >= 17 Then
                CDId = Mid(Text, 1, 20)
                Glb_CDKey = Mid(CDId, 1, 6)

                If Val(Left(CDId, 6)) >= 765001 And Val(Left(CDId, 6)) < 766001 Then
                    ' Example for one group: "765123" with modulus 3 and offset 7592 gives digit
                    ' remainders 1, 0, 2, 1, 2, 0, appended values 7593, 7592, 7594, 7593, 7594,
                    ' 7592, and after trimming to six characters "947592".
                    Ky3 = getScramblekey(Mid(CDId, 1, 6), 3, 7592)
                    Ky4 = getScramblekey(Mid(CDId, 8, 6), 7, 5192)
                    Ky5 = getScramblekey(Mid(CDId, 15, 6), 9, 4285)
                    ActKey = getHScramble(Ky3, Ky4, Ky5)
                ElseIf Val(Left(CDId, 6)) >= 774001 And Val(Left(CDId, 6)) < 774650 Then
                    Ky3 = getScramblekey(Mid(CDId, 1, 6), 1, 3390)
                    Ky4 = getScramblekey(Mid(CDId, 8, 6), 5, 3309)
                    Ky5 = getScramblekey(Mid(CDId, 15, 6), 2, 1192)
                    ActKey = getHScramble(Ky3, Ky4, Ky5)
                ElseIf Val(Left(CDId, 6)) >= 774650 And Val(Left(CDId, 6)) < 776000 Then
                    Ky3 = getScramblekey(Mid(CDId, 1, 6), 1, 3390)
                    Ky4 = getScramblekey(Mid(CDId, 8, 6), 5, 3309)
                    Ky5 = getScramblekey(Mid(CDId, 15, 6), 2, 1192)
                    ActKey = getHScramble(Ky3, Ky4, Ky5)
                ElseIf Val(Left(CDId, 6)) >= 776000 And Val(Left(CDId, 6)) < 776750 Then
                    Ky3 = getScramblekey(Mid(CDId, 1, 6), 1, 3390)
                    Ky4 = getScramblekey(Mid(CDId, 8, 6), 5, 3309)
                    Ky5 = getScramblekey(Mid(CDId, 15, 6), 2, 1192)
                    ActKey = getHScramble(Ky3, Ky4, Ky5)
                ElseIf Val(Left(CDId, 6)) >= 776750 And Val(Left(CDId, 6)) < 778001 Then
                    Ky3 = getScramblekey(Mid(CDId, 1, 6), 1, 3390)
                    Ky4 = getScramblekey(Mid(CDId, 8, 6), 5, 3309)
                    ' For this range the third group's parameters depend on the user count: with 5
                    ' users they equal the fixed-count values 2 and 1192, otherwise the modulus is
                    ' three times the count and the offset 31 times it, so 10 users give 30 and
                    ' 310.
                    Ky5 = getScramblekey(Mid(CDId, 15, 6), IIf(glb_NoofUser = 5, 2, glb_NoofUser * 3), IIf(glb_NoofUser = 5, 1192, glb_NoofUser * 31))
                    ActKey = getHScramble(Ky3, Ky4, Ky5)
                ElseIf Val(Left(CDId, 6)) >= 780001 And Val(Left(CDId, 6)) < 780550 Then
                    Ky3 = getScramblekey(Mid(CDId, 1, 6), 5, 6433)
                    Ky4 = getScramblekey(Mid(CDId, 8, 6), 2, 2208)
                    Ky5 = getScramblekey(Mid(CDId, 15, 6), 8, 1947)
                    ActKey = getHScramble(Ky3, Ky4, Ky5)
                ElseIf Val(Left(CDId, 6)) >= 780550 And Val(Left(CDId, 6)) < 780805 Then
                    Ky3 = getScramblekey(Mid(CDId, 1, 6), 5, 6433)
                    Ky4 = getScramblekey(Mid(CDId, 8, 6), 2, 2208)
                    Ky5 = getScramblekey(Mid(CDId, 15, 6), 8, 1947)
                    ActKey = getHScramble(Ky3, Ky4, Ky5)
                ElseIf Val(Left(CDId, 6)) >= 782001 And Val(Left(CDId, 6)) < 782550 Then
                    Ky3 = getScramblekey(Mid(CDId, 1, 6), 5, 6433)
                    Ky4 = getScramblekey(Mid(CDId, 8, 6), 2, 2208)
                    Ky5 = getScramblekey(Mid(CDId, 15, 6), 8, 1947)
                    ActKey = getHScramble(Ky3, Ky4, Ky5)
                ElseIf Val(Left(CDId, 6)) >= 782550 And Val(Left(CDId, 6)) < 784001 Then
                    Ky3 = getScramblekey(Mid(CDId, 1, 6), 5, 6433)
                    Ky4 = getScramblekey(Mid(CDId, 8, 6), 2, 2208)
                    ' Same user-count rule with the other parameter set: 5 users keep 8 and 1947,
                    ' other counts use 3 and 37 times the count.
                    Ky5 = getScramblekey(Mid(CDId, 15, 6), IIf(glb_NoofUser = 5, 8, glb_NoofUser * 3), IIf(glb_NoofUser = 5, 1947, glb_NoofUser * 37))
                    ActKey = getHScramble(Ky3, Ky4, Ky5)
                ElseIf Val(Left(CDId, 6)) >= 786001 And Val(Left(CDId, 6)) < 786550 Then
                    Ky3 = getScramblekey(Mid(CDId, 1, 6), 2, 6585)
                    Ky4 = getScramblekey(Mid(CDId, 8, 6), 5, 4388)
                    Ky5 = getScramblekey(Mid(CDId, 15, 6), 1, 1100)
                    ActKey = getHScramble(Ky3, Ky4, Ky5)
                ElseIf Val(Left(CDId, 6)) >= 786550 And Val(Left(CDId, 6)) < 788001 Then
                    Ky3 = getScramblekey(Mid(CDId, 1, 6), 2, 6585)
                    Ky4 = getScramblekey(Mid(CDId, 8, 6), 5, 4388)
                    Ky5 = getScramblekey(Mid(CDId, 15, 6), 1, 1100)
                    ActKey = getHScramble(Ky3, Ky4, Ky5)
                ElseIf Val(Left(CDId, 6)) >= 788001 And Val(Left(CDId, 6)) < 788550 Then
                    Ky3 = getScramblekey(Mid(CDId, 1, 6), 2, 6585)
                    Ky4 = getScramblekey(Mid(CDId, 8, 6), 5, 4388)
                    Ky5 = getScramblekey(Mid(CDId, 15, 6), 1, 1100)
                    ActKey = getHScramble(Ky3, Ky4, Ky5)
                ElseIf Val(Left(CDId, 6)) >= 788550 And Val(Left(CDId, 6)) < 790001 Then
                    Ky3 = getScramblekey(Mid(CDId, 1, 6), 2, 6585)
                    Ky4 = getScramblekey(Mid(CDId, 8, 6), 5, 4388)
                    ' Here 5 users keep 1 and 1100, other counts use 3 and 39 times the count; the
                    ' later user-count ranges repeat this rule.
                    Ky5 = getScramblekey(Mid(CDId, 15, 6), IIf(glb_NoofUser = 5, 1, glb_NoofUser * 3), IIf(glb_NoofUser = 5, 1100, glb_NoofUser * 39))
                    ActKey = getHScramble(Ky3, Ky4, Ky5)

                ElseIf Val(Left(CDId, 6)) >= 780805 And Val(Left(CDId, 6)) < 782001 Then
                    Ky3 = getScramblekey(Mid(CDId, 1, 6), 2, 6585)
                    Ky4 = getScramblekey(Mid(CDId, 8, 6), 5, 4388)
                    Ky5 = getScramblekey(Mid(CDId, 15, 6), IIf(glb_NoofUser = 5, 1, glb_NoofUser * 3), IIf(glb_NoofUser = 5, 1100, glb_NoofUser * 39))
                    ActKey = getHScramble(Ky3, Ky4, Ky5)

                ElseIf Val(Left(CDId, 6)) >= 353200 And Val(Left(CDId, 6)) < 354100 Then
                    Ky3 = getScramblekey(Mid(CDId, 1, 6), 2, 6585)
                    Ky4 = getScramblekey(Mid(CDId, 8, 6), 5, 4388)
                    Ky5 = getScramblekey(Mid(CDId, 15, 6), 1, 1100)
                    ActKey = getHScramble(Ky3, Ky4, Ky5)
                ElseIf Val(Left(CDId, 6)) >= 351500 And Val(Left(CDId, 6)) < 352400 Then 'range 925
                    Ky3 = getScramblekey(Mid(CDId, 1, 6), 2, 6585)
                    Ky4 = getScramblekey(Mid(CDId, 8, 6), 5, 4388)
                    Ky5 = getScramblekey(Mid(CDId, 15, 6), IIf(glb_NoofUser = 5, 1, glb_NoofUser * 3), IIf(glb_NoofUser = 5, 1100, glb_NoofUser * 39))
                    ActKey = getHScramble(Ky3, Ky4, Ky5)

                ElseIf Val(Left(CDId, 6)) >= 350200 And Val(Left(CDId, 6)) < 351500 Then 'range 926
                    Ky3 = getScramblekey(Mid(CDId, 1, 6), 2, 6585)
                    Ky4 = getScramblekey(Mid(CDId, 8, 6), 5, 4388)
                    Ky5 = getScramblekey(Mid(CDId, 15, 6), 1, 1100)
                    ActKey = getHScramble(Ky3, Ky4, Ky5)
                ElseIf Val(Left(CDId, 6)) >= 640001 And Val(Left(CDId, 6)) < 650001 Then
                    Ky3 = getScramblekey(Mid(CDId, 1, 6), 2, 6585)
                    Ky4 = getScramblekey(Mid(CDId, 8, 6), 5, 4388)
                    Ky5 = getScramblekey(Mid(CDId, 15, 6), IIf(glb_NoofUser = 5, 1, glb_NoofUser * 3), IIf(glb_NoofUser = 5, 1100, glb_NoofUser * 39))
                    ActKey = getHScramble(Ky3, Ky4, Ky5)
                ElseIf Val(Left(CDId, 6)) >= 625001 And Val(Left(CDId, 6)) < 630001 Then
                    Ky3 = getScramblekey(Mid(CDId, 1, 6), 2, 6585)
                    Ky4 = getScramblekey(Mid(CDId, 8, 6), 5, 4388)
                    Ky5 = getScramblekey(Mid(CDId, 15, 6), 1, 1100)
                    ActKey = getHScramble(Ky3, Ky4, Ky5)
                End If
            End If
        End If
        Return ActKey
    End Function
    ''' <summary>
    ''' Normalises to exactly 16 characters: longer text is cut to its first 16, shorter text is
    ''' followed by the first 16 minus n characters of a fixed digit string, so a 3-character input
    ''' keeps its three characters plus 13 padding digits.
    ''' </summary>
    Public Function makeString16Charlong(ByVal strValue1 As String) As String
        Dim str16123 As String = "3713043789101130"
        If Len(strValue1) < 16 Then
            makeString16Charlong = strValue1 + Left(str16123, 16 - Len(strValue1))
        Else
            makeString16Charlong = Left(strValue1, 16)
        End If
    End Function

    ''''''''' For Registration ID '''''''''
    Public Function fnTextToNumber(ByVal strText As String) As String
        ' Each position's character is replaced, at its first case-insensitive occurrence, by its
        ' digit from getNumber; since all earlier positions are already digits, that occurrence is
        ' the current position, so every character becomes one digit and the length stays 16. For
        ' example "AB12" becomes "1212" followed by the padding digits, and K maps like A to 1.
        strText = makeString16Charlong(strText)

        For i = 1 To Len(strText)
            strText = Replace(strText, Mid(strText, i, 1), getNumber(Mid(strText, i, 1)), 1, , CompareMethod.Text)
        Next

        fnTextToNumber = strText
    End Function
    ''' <summary>
    ''' Converts a database or boxed value to text: DBNull and Nothing give "", strings pass
    ''' through, dates use their default ToString, Booleans become "1" or "0", and numeric types are
    ''' rounded to four decimals and reparsed. Types not listed, such as Byte, give "".
    ''' </summary>
    Public Function NullCheckString(ByVal NewVal As Object) As String
        Try
            If TypeOf NewVal Is DBNull Then
                Return ""
            ElseIf NewVal Is Nothing Then
                Return ""
            ElseIf TypeOf NewVal Is String Then
                Return CType(NewVal, String)
            ElseIf TypeOf NewVal Is DateTime Then
                Return NewVal.ToString
            ElseIf TypeOf NewVal Is Boolean Then
                If NewVal = True Then
                    Return "1"
                Else
                    Return "0"
                End If
            ElseIf TypeOf NewVal Is Integer Or TypeOf NewVal Is Decimal Or TypeOf NewVal Is Long Or TypeOf NewVal Is Double Or _
                    TypeOf NewVal Is Single Or TypeOf NewVal Is Long Or TypeOf NewVal Is Integer Or TypeOf NewVal Is Short Then
                Dim str As Double = Val(NewVal)
                ' Formatting with four fixed decimals rounds, and Val drops the trailing zeros
                ' again, so with a period decimal separator 2.5 gives "2.5" and 1.23456 gives
                ' "1.2346".
                str = Val(str.ToString("#0.0000"))
                Return str.ToString
            End If
        Catch ex As Exception
            Return ""
        End Try
        Return ""
    End Function

    ''' <summary>
    ''' Combines the three scrambled CD-key groups with this machine's registration id. The id is
    ''' padded to 16 characters and cut into three five-character pieces (characters 1 to 5, 6 to
    ''' 10, 11 to 15; the 16th is unused); each piece is scrambled with modulus 7 and no offset, so
    ''' "98765" becomes "21065", then merged with its CD-key group by generatingKey. The three
    ''' results are joined with hyphens.
    ''' </summary>
    Public Function getHScramble(ByVal scdKey1 As String, ByVal scdKey2 As String, ByVal scdKey3 As String) As String
        Dim HScruKey1 As String, HScruKey2 As String, HScruKey3 As String
        Dim TempKey1 As String, TempKey2 As String, TempKey3 As String

        'Generated Registration Id From Hard Disk ID.
        RegId = GetRegistrationId()

        Dim paddedRegId As String = makeString16Charlong(RegId)

        HScruKey1 = Mid(paddedRegId, 1, 5)
        HScruKey2 = Mid(paddedRegId, 6, 5)
        HScruKey3 = Mid(paddedRegId, 11, 5)

        HScruKey1 = getScramblekey(HScruKey1, 7, 0)
        HScruKey2 = getScramblekey(HScruKey2, 7, 0)
        HScruKey3 = getScramblekey(HScruKey3, 7, 0)

        TempKey1 = generatingKey(HScruKey1, scdKey1)
        TempKey2 = generatingKey(HScruKey2, scdKey2)
        TempKey3 = generatingKey(HScruKey3, scdKey3)

        getHScramble = TempKey1 & "-" & TempKey2 & "-" & TempKey3
    End Function
    ''' <summary>
    ''' Same as getHScramble except that the pieces are merged with generatingKey2, so the two
    ''' produce different keys from the same inputs.
    ''' </summary>
    Public Function getHScramble2(ByVal scdKey1 As String, ByVal scdKey2 As String, ByVal scdKey3 As String) As String
        Dim HScruKey1 As String, HScruKey2 As String, HScruKey3 As String
        Dim TempKey1 As String, TempKey2 As String, TempKey3 As String

        'Generated Registration Id From Hard Disk ID.
        RegId = GetRegistrationId()

        Dim paddedRegId As String = makeString16Charlong(RegId)

        HScruKey1 = Mid(paddedRegId, 1, 5)
        HScruKey2 = Mid(paddedRegId, 6, 5)
        HScruKey3 = Mid(paddedRegId, 11, 5)

        HScruKey1 = getScramblekey(HScruKey1, 7, 0)
        HScruKey2 = getScramblekey(HScruKey2, 7, 0)
        HScruKey3 = getScramblekey(HScruKey3, 7, 0)

        TempKey1 = generatingKey2(HScruKey1, scdKey1)
        TempKey2 = generatingKey2(HScruKey2, scdKey2)
        TempKey3 = generatingKey2(HScruKey3, scdKey3)

        getHScramble2 = TempKey1 & "-" & TempKey2 & "-" & TempKey3
    End Function

    ''' <summary>
    ''' Maps a letter to its alphabet position modulo 10, so A and K give 1, J and T give 0 and Z
    ''' gives 6; anything else goes through Val, so digits map to themselves and other single
    ''' characters to 0.
    ''' </summary>
    Public Function getNumber(ByVal strChr As String) As Integer
        Select Case strChr
            Case "A"
                getNumber = 1
            Case "B"
                getNumber = 2
            Case "C"
                getNumber = 3
            Case "D"
                getNumber = 4
            Case "E"
                getNumber = 5
            Case "F"
                getNumber = 6
            Case "G"
                getNumber = 7
            Case "H"
                getNumber = 8
            Case "I"
                getNumber = 9
            Case "J"
                getNumber = 0
            Case "K"
                getNumber = 1
            Case "L"
                getNumber = 2
            Case "M"
                getNumber = 3
            Case "N"
                getNumber = 4
            Case "O"
                getNumber = 5
            Case "P"
                getNumber = 6
            Case "Q"
                getNumber = 7
            Case "R"
                getNumber = 8
            Case "S"
                getNumber = 9
            Case "T"
                getNumber = 0
            Case "U"
                getNumber = 1
            Case "V"
                getNumber = 2
            Case "W"
                getNumber = 3
            Case "X"
                getNumber = 4
            Case "Y"
                getNumber = 5
            Case "Z"
                getNumber = 6
            Case Else
                getNumber = Val(strChr)
        End Select
    End Function
    ''' <summary>
    ''' For each character, appends a number: digits give their value modulo ModValue plus keyno,
    ''' other characters give 200 modulo their character code plus keyno. After each digit the
    ''' result is cut to its last six characters when the trimmed input is six long, otherwise to
    ''' its last five. For "98765" with modulus 7 and offset 0 this yields "21065".
    ''' </summary>
    Public Function getScramblekey(ByVal strKeyvalue As String, ByVal ModValue As Integer, ByVal keyno As Integer) As String
        Dim i As Integer
        Dim strResultKey As String
        Dim str1 As String
        str1 = strKeyvalue
        For i = 1 To Len(strKeyvalue)
            If Not IsNumeric(Mid(strKeyvalue, i, 1)) Then
                ' & binds after Mod and +, so the whole sum is appended as one number; S (code 83)
                ' with offset 4 appends 200 mod 83 + 4 = 38.
                strResultKey = strResultKey & 200 Mod Asc(Mid(strKeyvalue, i, 1)) + keyno
            Else
                strResultKey = strResultKey & Val(Mid(strKeyvalue, i, 1)) Mod ModValue + keyno
                If str1.Trim.Length = 6 Then
                    ' Trimming happens only after a digit, so a result ending in letter values can
                    ' exceed the limit until the next digit.
                    strResultKey = IIf(Len(strResultKey) > 5, Right(strResultKey, 6), strResultKey)
                Else
                    strResultKey = IIf(Len(strResultKey) > 5, Right(strResultKey, 5), strResultKey)
                End If
            End If
        Next
        Return strResultKey
    End Function
    ''' <summary>
    ''' Stores a new user count in BackUP.enc in the startup folder or, when IsCombo is set, the
    ''' fixed folder. A skeleton plain file is created if needed, the existing encrypted file is
    ''' preferred as the source so its user list survives, the count is written, and the plain file
    ''' is re-encrypted with DecCode and removed. Errors are swallowed, so a failure leaves the
    ''' stored count unchanged without notice.
    ''' </summary>
    Public Sub SaveNoOfUser(ByVal No As Integer)
        Dim appStartupPath As String = ""

        If IsCombo = True Then
            appStartupPath = Left(System.Environment.GetFolderPath(Environment.SpecialFolder.System), 1) & ":\Program Files\MySQL\MySQL Server 5.0\Settings"
        Else
            appStartupPath = System.Windows.Forms.Application.StartupPath
        End If

        Try
            ' Gives the plain-file fallback below a document with an empty no element and one
            ' empty uln when no encrypted file exists yet.
            If System.IO.File.Exists(appStartupPath + "\BackUP.dll") = False Then
                Dim myWriter As StreamWriter
                Dim MyString As String = ""

                myWriter = New StreamWriter(appStartupPath + "\BackUP.dll")
                MyString = "<root>" + vbCrLf
                MyString += "<no></no>" + vbCrLf
                MyString += "<ul>" + vbCrLf
                MyString += "<uln></uln>" + vbCrLf
                MyString += "</ul>" + vbCrLf
                MyString += "</root>"
                myWriter.Write(MyString)
                myWriter.Close()
                myWriter.Dispose()
            End If
            Dim xml As New XmlDocument

            If System.IO.File.Exists(appStartupPath & "\BackUP.enc") Then
                ' Decrypting the existing file keeps any stored uln names; the skeleton is only
                ' read when no encrypted file exists.
                xml.LoadXml(DecryptFile(appStartupPath & "\BackUP.enc", DecCode))
            Else
                xml.Load(appStartupPath & "\BackUP.dll")
            End If

            xml.SelectSingleNode("root/no").InnerText = No.ToString()
            ' Saving over the plain file replaces the skeleton or any stale copy before it is
            ' encrypted.
            xml.Save(appStartupPath & "\BackUP.dll")

            Try
                ' The old encrypted file has to be gone because EncryptFile does not truncate its
                ' output; if FileInfo.Delete fails, the scripting file system object retries with
                ' forced deletion.
                Dim fi1 As New FileInfo(appStartupPath + "\BackUP.enc")
                If fi1.Exists Then
                    fi1.Delete()
                End If
                fi1 = Nothing
            Catch ex As Exception
                Dim FSO As New Scripting.FileSystemObject
                Try
                    FSO.DeleteFile(appStartupPath + "\Backup.enc", True)
                    FSO = Nothing
                Catch ex1 As Exception

                End Try

            End Try
            ' On a fresh install, SaveNoOfUser(5) thus ends with only BackUP.enc, holding a count
            ' of 5 and one empty uln element.
            EncryptFile(appStartupPath + "\BackUP.dll", appStartupPath + "\BackUP.enc", DecCode)
            Try
                Dim fi As New FileInfo(appStartupPath + "\BackUP.dll")
                If fi.Exists Then
                    fi.Delete()
                End If
                fi = Nothing
            Catch ex As Exception
                Dim FSO As New Scripting.FileSystemObject
                Try
                    FSO.DeleteFile(appStartupPath + "\Backup.dll", True)
                    FSO = Nothing
                Catch ex1 As Exception
                End Try

            End Try
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Loads glb_NoofUser from BackUP.enc in the startup folder; when that file is missing the
    ''' count becomes 5 and is saved. If reading fails, both backup files are deleted and the
    ''' registration form is shown modally, leaving glb_NoofUser at its previous value. It reads
    ''' only the startup folder, even when IsCombo makes SaveNoOfUser write elsewhere.
    ''' </summary>
    Public Sub getMaxUser()
        Dim appStartupPath As String = ""
        appStartupPath = System.Windows.Forms.Application.StartupPath
        Try
            If File.Exists(appStartupPath & "\BackUP.enc") Then
                Dim xml As New XmlDocument
                ' A wrong DecCode makes DecryptFile return empty text, which LoadXml rejects,
                ' sending control to the Catch below.
                xml.LoadXml(DecryptFile(appStartupPath & "\BackUP.enc", DecCode))
                ' Val turns a non-numeric or empty no element into 0, so the count can be zero.
                glb_NoofUser = Val(xml.SelectSingleNode("root/no").InnerText)
            Else
                glb_NoofUser = 5
                SaveNoOfUser(5)
            End If
        Catch ex As Exception
            Try
                Dim fi As New FileInfo(appStartupPath + "\BackUP.dll")
                If fi.Exists Then
                    fi.Delete()
                End If
                fi = Nothing
                fi = New FileInfo(appStartupPath + "\BackUP.enc")
                If fi.Exists Then
                    fi.Delete()
                End If
                fi = Nothing
                glb_frm_Registration = New Frm_Registration
                glb_frm_Registration.ShowDialog()
            Catch ex1 As Exception

            End Try
        End Try
    End Sub
    ''' <summary>
    ''' Returns the stored user count, preferring the encrypted file over a plain one in the folder
    ''' chosen by IsCombo. With neither file, the empty document has no root/no node and the
    ''' resulting exception returns 0; an undecryptable file also returns 0.
    ''' </summary>
    Public Function getUserNoFromFile() As Integer
        Try

            Dim appStartupPath As String = ""

            If IsCombo = True Then
                appStartupPath = Left(System.Environment.GetFolderPath(Environment.SpecialFolder.System), 1) & ":\Program Files\MySQL\MySQL Server 5.0\Settings"
            Else
                appStartupPath = System.Windows.Forms.Application.StartupPath
            End If
            Dim xml As New XmlDocument
            If System.IO.File.Exists(appStartupPath & "\BackUP.enc") Then
                xml.LoadXml(DecryptFile(appStartupPath & "\BackUP.enc", DecCode))
            ElseIf System.IO.File.Exists(appStartupPath & "\BackUP.dll") Then
                xml.Load(appStartupPath & "\BackUP.dll")
            End If

            Return Val(xml.SelectSingleNode("root/no").InnerText)
        Catch
            Return 0
        End Try
    End Function
    ''' <summary>
    ''' Same as getUserNoFromFile but always reads the fixed folder, regardless of IsCombo.
    ''' </summary>
    Public Function getUserNoFromFileForCombp() As Integer
        Try

            Dim appStartupPath As String = ""
            Dim xml As New XmlDocument

            appStartupPath = Left(System.Environment.GetFolderPath(Environment.SpecialFolder.System), 1) & ":\Program Files\MySQL\MySQL Server 5.0\Settings"

            If System.IO.File.Exists(appStartupPath & "\BackUP.enc") Then
                xml.LoadXml(DecryptFile(appStartupPath & "\BackUP.enc", DecCode))
            ElseIf System.IO.File.Exists(appStartupPath & "\BackUP.dll") Then
                xml.Load(appStartupPath & "\BackUP.dll")
            End If

            Return Val(xml.SelectSingleNode("root/no").InnerText)
        Catch
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' Merges a five-character machine piece with a scrambled CD-key group into six parts:
    ''' characters 1 to 5 of str1 are paired with characters 5 down to 1 of str2, and the sixth part
    ''' repeats the first pair; characters of str2 past the fifth are not used. Parts 1 and 6 pass
    ''' flag 1, which turns a numeric result into a letter. For "12345" with "432110" the parts are
    ''' G, 3, 5, 7, 9, G, giving "G3579G".
    ''' </summary>
    Public Function generatingKey(ByVal str1 As String, ByVal str2 As String) As String
        Dim appkey As String = ""
        For i = 0 To Len(str2) - 1
            appkey = appkey & getNumberToAlpha(Mid(str2, i + 1, 1))
        Next
        Dim key1 As String
        key1 = getFirstAndLastAlpha(Mid(str1, 1, 1), Mid(str2, 5, 1), 1)
        Dim key2 As String
        key2 = getFirstAndLastAlpha(Mid(str1, 2, 1), Mid(str2, 4, 1), 2)
        Dim key3 As String
        key3 = getFirstAndLastAlpha(Mid(str1, 3, 1), Mid(str2, 3, 1), 3)
        Dim key4 As String
        key4 = getFirstAndLastAlpha(Mid(str1, 4, 1), Mid(str2, 2, 1), 4)
        Dim key5 As String
        key5 = getFirstAndLastAlpha(Mid(str1, 5, 1), Mid(str2, 1, 1), 5)
        Dim key6 As String
        key6 = getFirstAndLastAlpha(Mid(str1, 1, 1), Mid(str2, 5, 1), 1)
        Return key1 & key2 & key3 & key4 & key5 & key6

    End Function
    ''' <summary>
    ''' Combines two single characters by their kind: two letters give the character
    ''' Asc(a)+Asc(b)-65, so B and C give D; a digit then a letter give getScramblekey of the letter
    ''' with modulus 13 and offset 4, so S gives 38; a letter then a digit give the truncated digit
    ''' times the letter's code over 90, so Z and 3 give 3; two digits give their sum, so 1 and 1
    ''' give 2. With i of 1 or 6, a numeric result becomes the character at 69 plus its value, so 2
    ''' becomes G.
    ''' </summary>
    Public Function getFirstAndLastAlpha(ByVal str1 As String, ByVal str2 As String, Optional ByVal i As Integer = 0) As String
        Dim returnvalue As String
        Dim keyvalue As String
        Dim netvalue As String

        If Not IsNumeric(str1) And Not IsNumeric(str2) Then
            keyvalue = Chr(Asc(str1) + Asc(str2) - 65)
        ElseIf IsNumeric(str1) And IsNumeric(str2) Then
            keyvalue = Val(str1) + Val(str2)
            If Trim(Len(keyvalue)) = 2 Then
                keyvalue = Val(Mid(netvalue, 1, 1)) + Val(Mid(netvalue, 2, 1))
            End If
        ElseIf IsNumeric(str1) And Not IsNumeric(str2) Then
            keyvalue = getScramblekey(str2, 13, 4)
        ElseIf Not IsNumeric(str1) And IsNumeric(str2) Then
            keyvalue = Int(Val(str2) * Asc(str1) / 90)
        End If
        If i = 1 Or i = 6 Then
            If IsNumeric(keyvalue) Then
                returnvalue = Chr(69 + Val(keyvalue))
            Else
                returnvalue = keyvalue
            End If
        Else
            returnvalue = keyvalue
        End If
        Return returnvalue
    End Function
    '''''' for Generationing key
    Public Function generatingKey2(ByVal str1 As String, ByVal str2 As String) As String
        ' Like generatingKey, but part 5 repeats part 4's pair and part 6 pairs character 5 of
        ' str1 with character 1 of str2 under flag 5, so only the first part can become a letter;
        ' "12345" with "432110" gives "G35779".
        Dim appkey As String = ""
        For i = 0 To Len(str2) - 1
            appkey = appkey & getNumberToAlpha(Mid(str2, i + 1, 1))
        Next
        Dim key1 As String
        key1 = getFirstGeneratedKey(Mid(str1, 1, 1), Mid(str2, 5, 1), 1)
        Dim key2 As String
        key2 = getFirstGeneratedKey(Mid(str1, 2, 1), Mid(str2, 4, 1), 2)
        Dim key3 As String
        key3 = getFirstGeneratedKey(Mid(str1, 3, 1), Mid(str2, 3, 1), 3)
        Dim key4 As String
        key4 = getFirstGeneratedKey(Mid(str1, 4, 1), Mid(str2, 2, 1), 4)
        Dim key5 As String
        key5 = getFirstGeneratedKey(Mid(str1, 4, 1), Mid(str2, 2, 1), 4)
        Dim key6 As String
        key6 = getFirstGeneratedKey(Mid(str1, 5, 1), Mid(str2, 1, 1), 5)
        Return key1 & key2 & key3 & key4 & key5 & key6
    End Function
    ''' <summary>
    ''' Applies the same rules as getFirstAndLastAlpha, including the letter conversion for flags 1
    ''' and 6.
    ''' </summary>
    Public Function getFirstGeneratedKey(ByVal str1 As String, ByVal str2 As String, Optional ByVal i As Integer = 0) As String
        Dim returnvalue As String
        Dim keyvalue As String
        Dim netvalue As String
        If Not IsNumeric(str1) And Not IsNumeric(str2) Then
            keyvalue = Chr(Asc(str1) + Asc(str2) - 65)
        ElseIf IsNumeric(str1) And IsNumeric(str2) Then
            keyvalue = Val(str1) + Val(str2)
            If Trim(Len(keyvalue)) = 2 Then
                keyvalue = Val(Mid(netvalue, 1, 1)) + Val(Mid(netvalue, 2, 1))
            End If
        ElseIf IsNumeric(str1) And Not IsNumeric(str2) Then
            keyvalue = getScramblekey(str2, 13, 4)
        ElseIf Not IsNumeric(str1) And IsNumeric(str2) Then
            keyvalue = Int(Val(str2) * Asc(str1) / 90)
        End If
        If i = 1 Or i = 6 Then
            If IsNumeric(keyvalue) Then
                returnvalue = Chr(69 + Val(keyvalue))
            Else
                returnvalue = keyvalue
            End If
        Else
            returnvalue = keyvalue
        End If
        Return returnvalue
    End Function
    ''' <summary>
    ''' Maps a digit character to a letter, for example 0 to S and 1, 3 and 7 to A; any other input
    ''' leaves the result Nothing.
    ''' </summary>
    Public Function getNumberToAlpha(ByVal str As String) As String
        Select Case UCase(str)
            Case "0"
                getNumberToAlpha = "S"
            Case "1"
                getNumberToAlpha = "A"
            Case "2"
                getNumberToAlpha = "L"
            Case "3"
                getNumberToAlpha = "A"
            Case "4"
                getNumberToAlpha = "R"
            Case "5"
                getNumberToAlpha = "Y"
            Case "6"
                getNumberToAlpha = "Q"
            Case "7"
                getNumberToAlpha = "A"
            Case "8"
                getNumberToAlpha = "R"
            Case "9"
                getNumberToAlpha = "T"
        End Select
    End Function

End Module
