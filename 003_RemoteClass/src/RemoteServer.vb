Imports System.IO
Imports System.Security.Cryptography
Imports System.Text
Imports System.Xml
Imports System.Net.NetworkInformation
Imports System.Windows.Forms
Imports RegistrationCommn

<Serializable()> _
Partial Public Class RemoteServer
    Inherits MarshalByRefObject
    Implements System.IDisposable

#Region "Registration License"

    ''' <summary>
    ''' Flag for the IDisposable pattern; no method in this region reads or sets it.
    ''' </summary>
    Private disposedValue As Boolean

    ''' <summary>
    ''' Native entry point in HDisk.dll. GenrateDecryptCode uses the last 8 digits of the decimal
    ''' text of its result as the DES key.
    ''' </summary>
    Public Declare Function GetHardDiskId Lib "HDisk.dll" () As Long

    Public Function getServerName() As String
        Return ServerName
    End Function

    ''' <summary>
    ''' Maps a letter to its alphabet position mod 10, so A..J give 1..9,0, K..T repeat that, and
    ''' U..Z give 1..6; for example "M" is letter 13, so it gives 3. Anything else goes through Val,
    ''' so "7" gives 7 and a non-numeric character such as "-" gives 0. Matching is case-sensitive,
    ''' so lowercase letters also give 0, which is why callers upper-case first.
    ''' </summary>
    Private Function getNumber(ByVal strChr As String) As Integer
        Select Case strChr
            Case "A"
                Return 1
            Case "B"
                Return 2
            Case "C"
                Return 3
            Case "D"
                Return 4
            Case "E"
                Return 5
            Case "F"
                Return 6
            Case "G"
                Return 7
            Case "H"
                Return 8
            Case "I"
                Return 9
            Case "J"
                Return 0
            Case "K"
                Return 1
            Case "L"
                Return 2
            Case "M"
                Return 3
            Case "N"
                Return 4
            Case "O"
                Return 5
            Case "P"
                Return 6
            Case "Q"
                Return 7
            Case "R"
                Return 8
            Case "S"
                Return 9
            Case "T"
                Return 0
            Case "U"
                Return 1
            Case "V"
                Return 2
            Case "W"
                Return 3
            Case "X"
                Return 4
            Case "Y"
                Return 5
            Case "Z"
                Return 6
            Case Else
                Return Val(strChr)
        End Select
    End Function

    ''' <summary>
    ''' Fills yr and noOfUsr through ByRef. Online, it asks RegistrationClass for live activation
    ''' details. A positive year is cached to BackupNew.enc, and a zero year falls back to that
    ''' cache. A negative year is returned as is, with no save or read. Offline, only the cache is
    ''' read. Exceptions are logged, and the outputs keep whatever values they held when the
    ''' exception happened.
    ''' </summary>
    Public Sub GetActivatedYear(ByVal cdkey As String, ByVal regId As String, ByRef yr As Double, ByRef noOfUsr As Integer)
        Try

            Dim objRegistration As RegistrationClass = New RegistrationClass(cdkey, regId)
            If IsInternetAvailable() Then
                objRegistration.GetSWActiveDetails(yr, noOfUsr)
                If yr > 0 Then
                    objRegistration.SaveRegistrationInfo(yr, noOfUsr, Application.StartupPath & "\BackupNew.enc")
                    WriteLog("Get Activate Year RegistrationCommn Write :" & yr)
                ElseIf yr = 0 Then
                    objRegistration.ReadRegistrationInfo(yr, noOfUsr, Application.StartupPath & "\BackupNew.enc")
                    WriteLog("Get Activate Year RegistrationCommn Read :" & yr)
                End If
            Else
                objRegistration.ReadRegistrationInfo(yr, noOfUsr, Application.StartupPath & "\BackupNew.enc")
                WriteLog("Get Activate Year RegistrationCommn False :" & yr)
            End If
        Catch ex As Exception
            WriteLog("Get ActivatedYear err : " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Treats the network as available when a check file can be downloaded, through the configured
    ''' proxy if there is one. If the download throws, it falls back to a single ping with a 1000 ms
    ''' timeout. The download result is judged by whether the target file exists afterwards.
    ''' </summary>
    Private Function IsInternetAvailable() As Boolean
        Dim proxyName As String = ""
        Dim proxyPort As Integer = 0
        Dim cnt As Integer = 0

        Try
            Dim objWebClient As New System.Net.WebClient()
            ' DownloadFile needs the target folder to exist, so it is created up front.
            If (IO.Directory.Exists(Application.StartupPath & "\Temp") = False) Then
                IO.Directory.CreateDirectory(Application.StartupPath & "\Temp")
            End If

            ' Picks a file slot whose name does not exist yet, so a leftover file can't fake a
            ' successful download. If CheckNet0.xml exists, it is deleted. If the delete fails
            ' (for example the file is locked), cnt moves on to CheckNet1.xml and so on. Example:
            ' CheckNet0 is locked and CheckNet1 is absent, so cnt ends at 1.
            While (File.Exists(Application.StartupPath & "/Temp/CheckNet" & cnt.ToString() & ".xml"))
                Try
                    IO.File.Delete(Application.StartupPath & "/Temp/CheckNet" & cnt.ToString() & ".xml")
                    Exit While
                Catch ex As Exception
                    cnt = cnt + 1
                End Try
            End While

            Try
                Dim uname As String = ""
                Dim pw As String = ""
                getproxySetting(Application.StartupPath, proxyName, proxyPort, uname, pw)
                ' A proxy is applied only when both a host name and a positive port were read; a
                ' missing or non-numeric port comes back as 0 and disables it.
                If (proxyName.Length > 0 And proxyPort > 0) Then
                    Dim proxy As New System.Net.WebProxy("http://" & proxyName & ":" & proxyPort)
                    ' Explicit credentials are used only when both user name and password are
                    ' non-empty; otherwise the process's default credentials go to the proxy.
                    If (uname <> "" And pw <> "") Then
                        WriteLog("Proxy Setting Applied with Uname And Password")
                        Dim nt As New System.Net.NetworkCredential(uname, pw)
                        proxy.Credentials = nt
                    Else
                        WriteLog("Proxy Setting Applied without Uname And Password")
                        proxy.Credentials = System.Net.CredentialCache.DefaultCredentials
                    End If
                    objWebClient.Proxy = proxy
                Else
                    WriteLog("Proxy Setting not required")
                End If

                ' These ServicePointManager settings are process-wide, so they also affect every
                ' later web request in this process. The protocol value is an integer cast to
                ' SecurityProtocolType.
                System.Net.ServicePointManager.Expect100Continue = False
                System.Net.ServicePointManager.SecurityProtocol = CType(3072, System.Net.SecurityProtocolType)

                objWebClient.DownloadFile("http://www.updates.example/LiveUpdate/CheckNet.xml", Application.StartupPath & "/Temp/CheckNet" & cnt.ToString() & ".xml")

                objWebClient = Nothing

            Catch ex As Exception
                WriteLog("Exception Occured in  Checking Internet Connection..." & vbCrLf & ex.Message)
                ' The ping path returns directly, so the file check below is skipped whenever the
                ' download threw.
                Try
                    Dim pingSender As New System.Net.NetworkInformation.Ping()
                    Dim reply As PingReply = pingSender.Send("ip.updates.example", 1000)

                    If (reply.Status = IPStatus.Success) Then
                        Return True
                    Else
                        Return False
                    End If
                Catch ex2 As Exception
                    WriteLog("Error occur in IsInternetAvailable " & vbCrLf & ex.Message)
                    Return False
                End Try
            End Try
            ' Reaching here means DownloadFile did not throw. The result is still taken from the
            ' existence of the file in the slot chosen above.
            System.GC.Collect()

            If (File.Exists(Application.StartupPath & "/Temp/CheckNet" & cnt.ToString() & ".xml")) Then
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Reads root/name, root/port, root/username and root/password from Settings\proxySetting.xml
    ''' under path. The port is parsed with Val, so text like "80a" gives 80 and "abc" gives 0. A
    ''' missing file clears all four outputs. A missing node throws on InnerXml and the exception is
    ''' swallowed, so outputs assigned before that node keep the new values and the rest keep the
    ''' caller's values.
    ''' </summary>
    Public Sub getproxySetting(ByVal path As String, ByRef name As String, ByRef port As Integer, ByRef uname As String, ByRef pwd As String)
        Dim p As String = path & "\Settings\proxySetting.xml"

        Try
            If (System.IO.File.Exists(p)) Then
                Dim doc As New XmlDocument()
                doc.Load(p)
                name = doc.SelectSingleNode("root/name").InnerXml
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

    ''' <summary>
    ''' Normalises to exactly 16 characters. Longer input is cut to its first 16, and shorter input
    ''' is padded with a prefix of the fixed digit string. Example: "ABC" (3 chars) gets the first
    ''' 13 digits of stR2 appended.
    ''' </summary>
    Private Function makeString16Charlong(ByVal strValue1 As String) As String
        Dim stR2 As String = "3713043789101130"
        If Len(strValue1) < 16 Then
            Return strValue1 & Left(stR2, 16 - Len(strValue1))
        Else
            Return Left(strValue1, 16)
        End If
    End Function

    ''' <summary>
    ''' Turns the padded 16-character text into 16 digits, one position at a time. Replace with
    ''' count 1 changes the first occurrence of the character at position i. Earlier copies of the
    ''' same letter were already turned into digits at their own positions, so that first occurrence
    ''' is position i itself. Digits map to themselves and the length never changes. Example: "AB12"
    ''' becomes "1212" followed by the padding digits.
    ''' </summary>
    Private Function fnTextToNumber(ByVal strText As String) As String
        Dim i As Integer
        strText = makeString16Charlong(strText)
        For i = 1 To Len(strText)
            strText = Replace(strText, Mid(strText, i, 1), getNumber(Mid(strText, i, 1)), 1, , CompareMethod.Text)
        Next
        Return strText
    End Function

    ''' <summary>
    ''' Derives the machine-bound key string used by EncryptFile and DecryptFile. The source is
    ''' chosen by which file exists in the startup folder, checked in this order: hdisk.dll,
    ''' VBHDisk.dll, ExpressDisk.dll, MacDisk.dll. Each source is cut to its last 8 characters. If
    ''' the result is blank, ExpressDisk is tried once more, and "" is returned when nothing works.
    ''' The function has no As clause, so it returns Object.
    ''' </summary>
    Private Function GenrateDecryptCode()
        Dim strDesKey As String = ""

        If (System.IO.File.Exists(Application.StartupPath & "\hdisk.dll")) Then
            Try
                ' Example: an id of 123456789012 gives "56789012". An id with fewer than 8 digits
                ' is used whole and stays shorter.
                strDesKey = Right(GetHardDiskId().ToString(), 8)
            Catch ex As Exception
                WriteLog("hdisk : " & ex.Message)
            End Try
        ElseIf (System.IO.File.Exists(Application.StartupPath & "\VBHDisk.dll")) Then
            Try
                Dim ob As DllHardDiskNumber.HardDiskNumber
                ob = New DllHardDiskNumber.HardDiskNumber
                ' The hardware number is trimmed, upper-cased and turned into 16 digits by
                ' fnTextToNumber, and the last 8 digits are kept.
                strDesKey = Right(fnTextToNumber(UCase(Trim(ob.getHardDiskNumber()))), 8)
            Catch ex As Exception
                WriteLog("VBHDisk : " & ex.Message)
            End Try

        ElseIf (File.Exists(Application.StartupPath & "\ExpressDisk.dll")) Then
            Try
                Dim na(0) As String
                na(0) = "YOUR_EXPRESS_AUTH_KEY"
                Dim objExpressDisk As New Express.BasicAuth(na)
                strDesKey = Right(objExpressDisk.getHashType(), 8)
            Catch ex As Exception
                WriteLog("ExpressDisk : " & ex.Message)
            End Try
        ElseIf (File.Exists(Application.StartupPath & "\MacDisk.dll")) Then
            ' MacDisk.dll is read as text holding a MAC address, lower-cased with hyphens removed.
            ' PhysicalAddress.ToString gives hex with no separators, so it is lower-cased for the
            ' comparison. Only a MAC present on this machine yields a key; otherwise the key stays
            ' "" and the ExpressDisk retry below applies.
            Dim n() As System.Net.NetworkInformation.NetworkInterface = System.Net.NetworkInformation.NetworkInterface.GetAllNetworkInterfaces()
            Dim mc As String = File.ReadAllText(Application.StartupPath & "\MacDisk.dll").Trim.ToLower.Trim.Replace("-", "")
            strDesKey = ""
            For idx As Integer = 0 To n.Length - 1
                If (n(idx).GetPhysicalAddress().ToString().ToLower().Trim() = mc) Then
                    ' Leading zeros are trimmed before Right, so the key can still start with 0.
                    ' Example: a MAC ending "d4e5" gives "100"+"52"+"101"+"53" = "1005210153",
                    ' then "05210153".
                    strDesKey = ConvertTextToAsciiDigits(mc).TrimStart(New Char() {"0"c})
                    strDesKey = Right(strDesKey, 8)
                    Exit For
                End If
            Next
        Else
            strDesKey = ""
        End If
        If (strDesKey.Trim.Length = 0) Then
            If (File.Exists(Application.StartupPath & "\ExpressDisk.dll")) Then
                Try
                    Dim na(0) As String
                    na(0) = "YOUR_EXPRESS_AUTH_KEY"
                    Dim objExpressDisk As New Express.BasicAuth(na)
                    strDesKey = Right(objExpressDisk.getHashType(), 8)
                Catch ex As Exception
                    WriteLog("expressdisk : " & ex.Message)
                End Try
            End If
        End If

        Return strDesKey
    End Function

    ''' <summary>
    ''' Writes each ASCII byte as its decimal value, padded to at least two digits. Digits (48–57)
    ''' take two characters and letters a–f (97–102) take three; for example "A1" gives "6549".
    ''' Under ASCII encoding, a non-ASCII character becomes byte 63 ("?").
    ''' </summary>
    Private Function ConvertTextToAsciiDigits(ByVal text As String) As String
        Dim digits As StringBuilder = New StringBuilder()
        Dim b As Byte() = System.Text.Encoding.ASCII.GetBytes(text)
        For Each ascii As Byte In b
            Dim a As Byte = ascii
            Dim hexValue As String = a.ToString("00")
            digits.Append(hexValue)
        Next
        Return digits.ToString()
    End Function

    Public Function getMaxYearAllowed() As Int16
        Return MaxYearAllowed
    End Function

    Public Function getMaxCompaniesAllowed() As Int16
        Return MaxCompaniesAllowed
    End Function

    Public Function GetProductType() As PType
        Return ProductType
    End Function

    ''' <summary>
    ''' Every CD key request is logged, but the key itself is not written to the log.
    ''' </summary>
    Public Function GetCdKey() As String
        WriteLog("Cd Key requested")
        Return CDKey
    End Function

    Public Function GetRegId() As String
        WriteLog("Reg Id : " & RegistrationID.ToString)
        Return RegistrationID
    End Function

    Public Function IsSoftwareActivated2012() As Boolean
        Return Is2012Activated
    End Function

    Public Function IsSoftwareActivated2011() As Boolean
        Return Is2011Activated
    End Function

    Public Function IsSoftwareActivatedAllYears() As Boolean
        Return IsActivatedForAllYears
    End Function

    ''' <summary>
    ''' Reads the whole input file into memory and DES-encrypts it to the output file. Key and IV
    ''' are both the ASCII bytes of sKey, so sKey must be exactly 8 ASCII characters. Any other
    ''' length makes the Key setter throw, which lands in the catch below. The output is opened with
    ''' OpenOrCreate, which does not truncate, which is why CreateUserFile deletes the old output
    ''' first.
    ''' </summary>
    Private Sub EncryptFile(ByVal sInputFilename As String, ByVal sOutputFilename As String, ByVal sKey As String)
        Dim fsInput As System.IO.FileStream = Nothing
        Dim fsEncrypted As System.IO.FileStream = Nothing
        Try
            fsInput = New System.IO.FileStream(sInputFilename, FileMode.Open, FileAccess.Read)

            fsEncrypted = New System.IO.FileStream(sOutputFilename, FileMode.OpenOrCreate, FileAccess.Write)
            Dim DES As New System.Security.Cryptography.DESCryptoServiceProvider()

            'A 64 bit key and IV is required for this provider.
            'Set secret key For DES algorithm.
            DES.Key = System.Text.Encoding.ASCII.GetBytes(sKey)
            'Set initialization vector.
            DES.IV = System.Text.Encoding.ASCII.GetBytes(sKey)

            'Create a DES encryptor from this instance
            Dim desencrypt As System.Security.Cryptography.ICryptoTransform
            desencrypt = DES.CreateEncryptor()


            'Create crypto stream set to read and do a 
            'DES encryption transform on incoming bytes.
            Dim cryptostream As System.Security.Cryptography.CryptoStream
            cryptostream = New System.Security.Cryptography.CryptoStream(fsEncrypted, desencrypt, System.Security.Cryptography.CryptoStreamMode.Write)


            'Read the unencrypted file into a byte array.
            Dim bytearrayinput(fsInput.Length - 1) As Byte
            fsInput.Read(bytearrayinput, 0, bytearrayinput.Length)

            'Write the encrypted byte array to the crypto stream (Write triggers an encryption)
            cryptostream.Write(bytearrayinput, 0, bytearrayinput.Length)

            'Flush last block to output file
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
            If (File.Exists(sInputFilename)) Then
                Try
                    File.Delete(sInputFilename)
                Catch
                End Try
            End If
            If (File.Exists(sOutputFilename)) Then
                Try
                    File.Delete(sOutputFilename)
                Catch
                End Try
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Public file-to-file variant. It decrypts with the same key and IV scheme as EncryptFile,
    ''' decodes the plaintext as text through StreamReader and writes it out with a StreamWriter.
    ''' Errors are shown to the user in a message box, not logged, and no output file is written if
    ''' decryption fails.
    ''' </summary>
    Public Sub DecryptFile(ByVal sInputFilename As String, ByVal sOutputFilename As String, ByVal sKey As String)
        Dim fsread As System.IO.FileStream = Nothing
        Try

            'Create a instance of Cryptography Provider
            Dim desencrypt As New System.Security.Cryptography.DESCryptoServiceProvider()

            'A 64 bit key and IV is required for this provider.
            'Set secret key For DES algorithm.
            desencrypt.Key = System.Text.Encoding.ASCII.GetBytes(sKey)
            'Set initialization vector.
            desencrypt.IV = System.Text.Encoding.ASCII.GetBytes(sKey)


            'Create a file stream To read the encrypted file back.
            fsread = New System.IO.FileStream(sInputFilename, System.IO.FileMode.Open, System.IO.FileAccess.Read)

            'Create a DES decryptor from this provider
            Dim ct As System.Security.Cryptography.ICryptoTransform
            ct = desencrypt.CreateDecryptor()

            'Create crypto stream set to read and do a DES decryption transform on incoming bytes.
            Dim cs As System.Security.Cryptography.CryptoStream
            cs = New System.Security.Cryptography.CryptoStream(fsread, ct, System.Security.Cryptography.CryptoStreamMode.Read)

            'Read the decrypted output stream
            Dim SReader As New System.IO.StreamReader(cs)
            Dim strReadData As String = SReader.ReadToEnd()

            'Print out the contents of the decrypted file.
            Dim srw As StreamWriter = New StreamWriter(sOutputFilename)
            srw.Write(strReadData)
            srw.Flush()
            srw.Close()

            'Release object resources.
            fsread.Close()

            cs.Close()
            fsread.Dispose()

            fsread = Nothing
            ct = Nothing
            cs = Nothing

        Catch ex As Exception
            If fsread IsNot Nothing Then fsread.Close()
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Private overload that returns the decrypted text instead of writing a file. On failure it
    ''' logs the error and returns whatever was read, which is "" if the failure came before
    ''' ReadToEnd finished.
    ''' </summary>
    Private Function DecryptFile(ByVal sInputFilename As String, ByVal sKey As String) As String
        Dim strReadData As String = ""
        Dim fsread As System.IO.FileStream = Nothing
        Try

            'Create a instance of Cryptography Provider
            Dim desencrypt As New System.Security.Cryptography.DESCryptoServiceProvider()

            'A 64 bit key and IV is required for this provider.
            'Set secret key For DES algorithm.
            desencrypt.Key = System.Text.Encoding.ASCII.GetBytes(sKey)
            'Set initialization vector.
            desencrypt.IV = System.Text.Encoding.ASCII.GetBytes(sKey)


            'Create a file stream to read the encrypted file back.
            fsread = New System.IO.FileStream(sInputFilename, System.IO.FileMode.Open, System.IO.FileAccess.Read)

            'Create a DES decryptor from this provider
            Dim ct As System.Security.Cryptography.ICryptoTransform
            ct = desencrypt.CreateDecryptor()

            'Create crypto stream set to read and do a DES decryption transform on incoming bytes.
            Dim cs As System.Security.Cryptography.CryptoStream
            cs = New System.Security.Cryptography.CryptoStream(fsread, ct, System.Security.Cryptography.CryptoStreamMode.Read)

            'Read the decrypted output stream
            Dim SReader As New System.IO.StreamReader(cs)
            strReadData = SReader.ReadToEnd()

            'Release object resources.
            fsread.Close()
            fsread.Dispose()
            fsread = Nothing
            ct = Nothing
            SReader.Close()
            cs.Close()
            cs = Nothing

        Catch ex As Exception
            If fsread IsNot Nothing Then fsread.Close()
            WriteLog("Error occurs in decrypt File : " & ex.Message)
        End Try
        Return strReadData
    End Function

    ''' <summary>
    ''' Returns "MACHINE : PATH" in upper case, for example "PC1 : C:\APP". If this throws, the
    ''' error is logged and the function falls through, returning Nothing.
    ''' </summary>
    Public Function GetApplicationPath() As String
        Try
            Return Environment.MachineName.ToUpper().Trim() & " : " & Application.StartupPath.ToString.ToUpper
        Catch ex As Exception
            WriteLog("Error occurs in server application path : " & ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' Builds "max#min" from the first maxrevisionno and minrevisionno elements of liveupdate.xml;
    ''' for example, 12 and 3 give "12#3". An unloadable file, a missing tag or a non-integer value
    ''' all return "".
    ''' </summary>
    Public Function GetServerVersion() As String
        Try
            GetServerVersion = ""
            Dim seriesId As String
            Dim xmlPath As String = Application.StartupPath & "\WXBRLLiveXML\liveupdate.xml"
            Dim xmlDoc As New XmlDocument
            Dim maxRevisionNo, minRevisionNo As Integer
            Try
                xmlDoc.Load(xmlPath)
            Catch ex As Exception
                Return ""
            End Try
            maxRevisionNo = Integer.Parse(xmlDoc.GetElementsByTagName("maxrevisionno")(0).InnerText)
            minRevisionNo = Integer.Parse(xmlDoc.GetElementsByTagName("minrevisionno")(0).InnerText)
            seriesId = maxRevisionNo & "#" & minRevisionNo
            Return seriesId
        Catch ex As Exception
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Writes the user-limit XML in plaintext to BackUp.dll, encrypts it to BackUP.enc with the
    ''' machine-derived key, then deletes the plaintext. The order matters because EncryptFile reads
    ''' its input from disk. sn is inserted verbatim, so callers pass ready-made &lt;uln&gt;
    ''' elements. If encryption fails, EncryptFile has already deleted both files, and the final
    ''' Delete on a missing file does not throw.
    ''' </summary>
    Private Sub CreateUserFile(Optional ByVal sn As String = "")
        Try
            If (File.Exists(Application.StartupPath & "\BackUp.dll")) Then
                Try
                    File.Delete(Application.StartupPath & "\BackUp.dll")
                Catch ex As Exception
                End Try
            End If
            Dim sb As New StringBuilder

            sb.Append("<root>" & vbCrLf)
            sb.Append("<no>" & MaxUsersAllowed.ToString & "</no>" & vbCrLf)
            sb.Append("<ul>" & sn & "</ul>" & vbCrLf)
            sb.Append("</root>" & vbCrLf)
            Dim sw As New StreamWriter(Application.StartupPath & "\BackUp.dll")
            sw.Write(sb.ToString)
            sw.Close()
            sw.Dispose()
            WriteLog("Create user : " & MaxUsersAllowed)
            If (System.IO.File.Exists(Application.StartupPath & "\BackUP.enc")) Then
                Try
                    System.IO.File.Delete(Application.StartupPath & "\BackUP.enc")
                Catch ex As Exception
                    MessageBox.Show("Error in saving settings 1")
                    WriteLog("Error Occurs in CreateUserFile 1 : " & ex.Message)
                End Try
            End If
            EncryptFile(Application.StartupPath & "\BackUp.dll", Application.StartupPath & "\BackUP.enc", GenrateDecryptCode)
            System.IO.File.Delete(Application.StartupPath & "\BackUp.dll")
        Catch ex As Exception
            MessageBox.Show("Error in saving settings 2")
            WriteLog("Error Occurs in CreateUserFile 2 : " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Adds the upper-cased, trimmed name to ar_Users, then rebuilds the whole list and rewrites
    ''' the encrypted file on each call. Duplicates are not filtered, so adding the same name twice
    ''' produces two &lt;uln&gt; entries.
    ''' </summary>
    Private Sub AddUser(ByVal UsrNme As String)
        ar_Users.Add(UsrNme.ToUpper.Trim)
        Dim x As String = ""
        Dim i As Integer = 0
        For i = 0 To ar_Users.Count - 1
            x = x & "<uln>" & ar_Users.Item(i) & "</uln>" & vbCrLf
        Next
        CreateUserFile(x)
    End Sub

#End Region

End Class
