' Installs the client package on a list of remote computers, and manages the server's Startup-menu
' and desktop shortcuts. For each computer, Cli_Install connects through WMI and maps the next
' free local drive letter to the machine's C$ share. It copies a setup executable and an MSI
' package to that share's root, runs the executable remotely, then installs the MSI through the
' Win32_Product class and removes both files and the mapping. Module-level fields carry state
' between these steps: strMapDrive is set by CopyMSIFile1 and read by CopyMSIFile, the remove
' helpers and removesharing, so CopyMSIFile1 must run first. A successful install records the
' computer name in the encrypted user list under Settings.
Imports System.IO
Imports System.Xml
Imports Scripting
Module mdl_ClientInstall
    ''' <summary>
    ''' Late-bound shared state for the current target. WshShell and WshNetwork are created anew for
    ''' each computer in Cli_Install and are used by the copy and cleanup helpers, so those helpers
    ''' only work after Cli_Install has set them.
    ''' </summary>
    Private strComputer, strMapDrive, objSoftware, errReturn, objMSIFile, WshShell, WshNetwork
    Private Computer As String = ""
    Private strMSIFileDesc As String = "WEB-e-TAX"
    ''' <summary>
    ''' Source folders under the application directory. CopyMSIFile1 copies strMSIFileName1 and
    ''' CopyMSIFile copies strMSIFileName, and the remove helpers delete the same names from the
    ''' mapped drive root.
    ''' </summary>
    Private strMSIFilePath1 As String = Application.StartupPath + "\Setup\"
    Private strMSIFileName1 As String = "abc.exe"
    Private strMSIFilePath As String = Application.StartupPath + "\Setup\"
    Private strMSIFileName As String = "WEB-e-TAX 2008 MultiUser Client.msi"

    ''' <summary>
    ''' Processes AL one computer at a time, turning each element into a computer name with
    ''' ToString. A failure on one machine shows a message and moves on with Continue For, so later
    ''' machines are still attempted.
    ''' </summary>
    Public Sub Cli_Install(ByVal AL As ArrayList)
        Dim i As Integer = 0
        Dim rrPFR As Remote.Installer.Child.ClassRunRemoteProgramWMI
        ' The remote runner is created once for all machines; if it cannot be created, nothing is
        ' installed on any computer.
        Try
            rrPFR = New Remote.Installer.Child.ClassRunRemoteProgramWMI
        Catch ex As Exception
            MsgBox("Unable to get Remote dll.", MsgBoxStyle.Critical, "Error")
            Exit Sub
        End Try
        For i = 0 To AL.Count - 1
            mdl_Frm_Wait = New Frm_Wait
            mdl_Frm_Wait.Show()
            Computer = AL(i).ToString
            strComputer = Computer
            Try
                Dim oWMI = CreateObject("WbemScripting.SWbemLocator")
                WshShell = CreateObject("WScript.Shell")
                WshNetwork = CreateObject("WScript.Network")
                Dim objWMIservice
                Try
                    ' Connects to the cimv2 namespace on the target. The returned service is later
                    ' used to fetch Win32_Product, so a failed connection skips the machine before
                    ' any drive is mapped.
                    objWMIservice = oWMI.ConnectServer(strComputer, "root\cimv2")
                Catch ex As Exception
                    MsgBox("Error connecting remote machine - " & Computer, MsgBoxStyle.Critical, "Install Client")
                    mdl_Frm_Wait.Close()
                    Continue For
                End Try
                System.Windows.Forms.Application.DoEvents()
                If Err.Number <> 0 Then
                    WshShell.Popup("Error connecting to remote system." & vbCrLf & vbCrLf & Err.Number & vbTab & Err.Description, 10, "Install Client")
                End If
                System.Windows.Forms.Application.DoEvents()

                ' Must run before CopyMSIFile because it picks and maps the drive letter that both
                ' copies write to. That drive's root is the target's C: root, which is why the
                ' later commands use c:\ paths.
                If CopyMSIFile1() = False Then
                    MsgBox("Error coping file in System - " & Computer, MsgBoxStyle.Critical, "Install Client")
                    RemoveMSIFileABC()
                    removesharing()
                    mdl_Frm_Wait.Close()
                    Continue For
                End If


                System.Windows.Forms.Application.DoEvents()
                If CopyMSIFile() = False Then
                    MsgBox("Error coping file in System - " & Computer, MsgBoxStyle.Critical, "Install Client")
                    RemoveMSIFileABC()
                    removesharing()
                    mdl_Frm_Wait.Close()
                    Continue For
                End If

                System.Windows.Forms.Application.DoEvents()

                ' Level 3 is WMI's impersonate level, letting the provider act with the caller's
                ' identity when it installs the package.
                objWMIservice.Security_.ImpersonationLevel = 3
                objSoftware = objWMIservice.Get("Win32_Product")

                Dim retstatus
                retstatus = Nothing
                Try
                    System.Windows.Forms.Application.DoEvents()
                    ' Runs the copied executable on the target from c:\, with its switches passed
                    ' inside one command string. An exception is turned into False, so both
                    ' outcomes take the same cleanup branch.
                    retstatus = rrPFR.RunProgramWMI(strComputer, "c:\" & "abc.exe /q:a /c:""" & "install /q" & """", True)
                Catch ex As Exception
                    retstatus = False
                End Try
                If retstatus = False Then
                    MsgBox("Installation of .NetFrameWork has been failed on Computer " & Computer, MsgBoxStyle.Critical, "Install Client")
                    RemoveMSIFileABC()
                    RemoveMSIFileTAX()
                    removesharing()
                Else
                    Try
                        System.Windows.Forms.Application.DoEvents()
                        ' Win32_Product.Install takes the package path, an options argument (left
                        ' empty) and an all-users flag, and returns 0 on success. An exception is
                        ' mapped to -1 so it is reported as a failure code.
                        errReturn = objSoftware.Install("c:\" & strMSIFileName & " ", , True)
                    Catch ex As Exception
                        errReturn = -1
                    End Try
                    If errReturn = 0 Then
                        ' Recording happens only on a 0 result. SaveNoOfUser may still skip the
                        ' write if the user limit is reached, while the success message is shown
                        ' either way.
                        SaveNoOfUser(Computer)
                        MsgBox("Package install of XBRL 2012 is completed for " & strComputer & ".", MsgBoxStyle.Information, "Install Client")
                    Else
                        MsgBox("Package installation of XBRL 2012 is failed for " & strComputer & "." & vbCrLf & vbCrLf & "Error Code : " & errReturn, MsgBoxStyle.Information, "Install Client")
                    End If
                    ' Cleanup runs after both success and failure, so the setup files are removed
                    ' from the target's C: root and the local drive letter is freed for the next
                    ' computer.
                    RemoveMSIFileABC()
                    RemoveMSIFileTAX()
                    removesharing()
                End If
                mdl_Frm_Wait.Close()
            Catch ex As Exception
                ' Any other error for this machine closes its wait form, and the loop continues
                ' with the next computer.
                mdl_Frm_Wait.Close()
            End Try
        Next
    End Sub

    ''' <summary>
    ''' Builds the all-users Startup folder path on the drive that holds the Programs folder, taking
    ''' that path's first character as the drive letter. It deletes the XBRLServer shortcut there if
    ''' present and swallows all errors.
    ''' </summary>
    Public Sub DeleteStartUpinProgramFiles()
        Try
            Dim uploadFolder As String
            uploadFolder = Left(Environment.GetFolderPath(Environment.SpecialFolder.Programs), 1) & ":\Documents and Settings\All Users\Start Menu\Programs\Startup"
            If System.IO.File.Exists(uploadFolder & "\XBRLServer.lnk") Then
                Try
                    System.IO.File.Delete(uploadFolder & "\XBRLServer.lnk")
                Catch ex As Exception

                End Try
            End If
        Catch

        End Try
    End Sub

    ''' <summary>
    ''' Creates the same Startup shortcut that DeleteStartUpinProgramFiles removes, pointing at
    ''' XBRLServer.exe in the application folder. It does this only when the shortcut does not
    ''' already exist, so repeated calls never overwrite it, and it returns silently if
    ''' WScript.Shell cannot be created.
    ''' </summary>
    Public Sub CreateStartUpinProgramFiles()
        Try
            'Declarations for creating the shortcut
            Dim fsoShorCut As Scripting.FileSystemObject

            fsoShorCut = New Scripting.FileSystemObject

            Dim uploadFolder As String

            'Declarations for creating the shortcut
            Dim objShell, objShortCut
            Dim strServerName As String

            uploadFolder = Left(Environment.GetFolderPath(Environment.SpecialFolder.Programs), 1) & ":\Documents and Settings\All Users\Start Menu\Programs\Startup"

            Try
                objShell = CreateObject("WScript.Shell")
            Catch
                Exit Sub
            End Try

            If System.IO.File.Exists(uploadFolder & "\XBRLServer.lnk") = False Then
                Try
                    strServerName = objShell.SpecialFolders("Programs")
                    objShortCut = objShell.CreateShortcut(uploadFolder & "\XBRLServer.lnk")
                    objShortCut.TargetPath = Application.StartupPath & "\XBRLServer.exe"
                    ' WindowStyle 1 opens the program in a normal window.
                    objShortCut.WindowStyle = 1
                    objShortCut.IconLocation = Application.StartupPath & "\Server.ico"
                    objShortCut.Description = ""
                    objShortCut.WorkingDirectory = Application.StartupPath
                    objShortCut.Save
                Catch ex As Exception

                End Try
            End If

        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Removes older desktop shortcut variants and then creates XBRLServer.lnk on the desktop. All
    ''' of this is skipped when XBRLServer.lnk already exists on the current user's desktop.
    ''' </summary>
    Public Sub DeleteShortCut()
        'Declarations for creating and deleting the shortcut programatically
        Dim fsoDeleteShorCut As Scripting.FileSystemObject

        'Declarations for creating desktop shortcut
        Dim objDeleteShortCut

        Try

            fsoDeleteShorCut = New Scripting.FileSystemObject

            Dim uploadFolder As String

            'Declarations for creating desktop shortcut
            Dim objShell

            uploadFolder = Environment.GetFolderPath(Environment.SpecialFolder.Desktop)

            Try
                objShell = CreateObject("WScript.Shell")
            Catch
                Exit Sub
            End Try

            If System.IO.File.Exists(uploadFolder & "\XBRLServer.lnk") = False Then

                'Code for deleting the shortcut in diffrent format
                'which is available on desktop and this code may vary with different systems
                Try
                    ' Each old variant is deleted in its own Try, so a missing file does not stop
                    ' the next deletion.
                    fsoDeleteShorCut.DeleteFile(uploadFolder & "\Shortcut to XBRLServer.lnk", True)
                Catch
                End Try

                Try
                    fsoDeleteShorCut.DeleteFile(uploadFolder & "\Shortcut to XBRLServer.exe.lnk", True)
                Catch
                End Try
                Try
                    If System.IO.File.Exists(uploadFolder & "\XBRLServer.lnk") Then
                        Exit Sub
                    End If
                    fsoDeleteShorCut.DeleteFile(uploadFolder & "\XBRLServer.lnk.lnk", True)
                Catch ex As Exception
                    Try
                        ' If deleting the doubled-extension name fails, the path is cut to its
                        ' first 26 characters and the All Users desktop copy is tried instead. The
                        ' existence check just before it leaves the method when the plain shortcut
                        ' is found.
                        uploadFolder = Left(uploadFolder, 26)
                        If System.IO.File.Exists(uploadFolder & "\XBRLServer.lnk") Then
                            Exit Sub
                        End If
                        fsoDeleteShorCut.DeleteFile(uploadFolder & "All Users\Desktop\XBRLServer.lnk", True)
                    Catch
                    End Try

                End Try

                'Create desktop shortcut directly on user system
                Try
                    'shortcut path would vary as per windows platform (2000 or Windows XP)
                    'Usually for Windows XP it is ("Allusersprofile") and for windows 2000 ("Desktop")
                    Dim strServerName As String = objShell.SpecialFolders("Desktop")
                    ' The new shortcut goes into the folder WScript.Shell reports as Desktop, with
                    ' Ctrl+W as its hotkey.
                    objDeleteShortCut = objShell.CreateShortcut(strServerName & "\XBRLServer.lnk")
                    objDeleteShortCut.TargetPath = Application.StartupPath & "\XBRLServer.exe"
                    objDeleteShortCut.WindowStyle = 1
                    objDeleteShortCut.Hotkey = "CTRL+W"
                    objDeleteShortCut.IconLocation = Application.StartupPath & "\Server.ico"
                    objDeleteShortCut.Description = ""
                    objDeleteShortCut.WorkingDirectory = Application.StartupPath
                    objDeleteShortCut.Save
                Catch ex As Exception

                End Try
            End If
        Catch

        End Try
    End Sub

    ''' <summary>
    ''' Appends CompName as a uln element under root/ul in the encrypted BackUP.enc list, but only
    ''' while the list has fewer entries than MaxUsersAllowed. For example, with a limit of 5 and 4
    ''' entries the name is added, making 5; a later call then sees 5 and writes nothing. The file
    ''' is rewritten in four steps: save plain XML to BackUP.dll, delete the old .enc, encrypt the
    ''' .dll into a new .enc with DecCode, then delete the .dll.
    ''' </summary>
    Private Sub SaveNoOfUser(ByVal CompName As String)
        Dim strSavUserLoc As String = ""
        Dim Doc As New XmlDocument
        strSavUserLoc &= "<uln>" & CompName & "</uln>" & vbCrLf

        Dim sFilePath As String = ""
        sFilePath = Application.StartupPath + "\Settings"
        ' Decryption and parsing errors are not caught here and pass up to the caller.
        Doc.LoadXml(DecryptFile(sFilePath & "\BackUP.enc", DecCode))
        If Doc.SelectNodes("root/ul/uln").Count < RemoteClass.XBRL.MaxUsersAllowed Then
            Doc.SelectSingleNode("root/ul").InnerXml &= strSavUserLoc
            Doc.Save(sFilePath & "\BackUP.dll")
            Doc = Nothing
            Try
                Dim objFile As New System.IO.FileInfo(sFilePath & "\BackUP.enc")
                If objFile.Exists Then
                    objFile.Delete()
                End If
                objFile = Nothing
            Catch ex As Exception
                ' If FileInfo.Delete fails, a forced FileSystemObject delete is tried as a
                ' fallback; the plain-text copy below uses the same pattern.
                Dim fsoDeleteFile As FileSystemObject
                fsoDeleteFile = New FileSystemObject
                Try
                    fsoDeleteFile.DeleteFile(sFilePath & "\Backup.enc", True)
                    fsoDeleteFile = Nothing
                Catch
                End Try
            End Try
            ' Encrypts the updated plain-text copy back into BackUP.enc with the same DecCode used
            ' to read it, so the next call can decrypt it.
            EncryptFile(sFilePath & "\BackUP.dll", sFilePath & "\BackUP.enc", DecCode)
            Try
                Dim objFile1 As New System.IO.FileInfo(sFilePath & "\BackUP.dll")
                If objFile1.Exists Then
                    objFile1.Delete()
                End If
                objFile1 = Nothing
            Catch ex As Exception
                Dim fsoDeleteFile1 As FileSystemObject
                fsoDeleteFile1 = New FileSystemObject
                Try
                    fsoDeleteFile1.DeleteFile(sFilePath & "\Backup.dll", True)
                    fsoDeleteFile1 = Nothing
                Catch
                End Try
            End Try
        End If
        Doc = Nothing
    End Sub

    ''' <summary>
    ''' Copies the MSI package to the root of the drive mapped by CopyMSIFile1, overwriting any
    ''' existing copy, and maps no drive itself. It returns False with a popup when the source file
    ''' is missing, and any exception also yields False with its message shown.
    ''' </summary>
    Private Function CopyMSIFile() As Boolean
        Try
            CopyMSIFile = True
            Dim fso As FileSystemObject = New FileSystemObject
            Dim strSourceFile As Object = strMSIFilePath & strMSIFileName
            If fso.FileExists(strSourceFile) Then

                objMSIFile = fso.GetFile(strSourceFile)
                If (Err.Number <> 0) Then
                    CopyMSIFile = False
                    WshShell.Popup(Err.Number & ". There was an error mapping drive " & strMapDrive & " to " & strComputer & ". The most likely " & "cause of this error is that the Administrative shares on the machine (i.e.: " & "C$, Admin$) have been altered. Check the remote system to ensure the Admin " & "shares are available. Also, ensure this drive isn't already statically mapped on your local system." & vbCrLf & vbCrLf & "If the Remote Shares are not available, run the ""Restore Admin Shares"" tool.", 0, "Check the Administrative Shares", 16)
                End If

                objMSIFile.Copy(strMapDrive & ":\", True)
            Else
                CopyMSIFile = False
                WshShell.Popup("There was an problem verifying the existance installation file." & vbCrLf & vbCrLf & "Filename: " & UCase(strSourceFile) & vbCrLf & vbCrLf & "Please check your network connections, or rights to the parent server.", 0, "Error getting installation file", 16)
            End If
            objMSIFile = Nothing
        Catch ex As Exception
            CopyMSIFile = False
            MsgBox(ex.Message)
        End Try
    End Function
    ''' <summary>
    ''' Picks the next unused drive letter, maps it to the target's C$ share and copies the setup
    ''' executable there, overwriting any existing file. The chosen letter stays in strMapDrive for
    ''' the later copy, removal and unmapping calls.
    ''' </summary>
    Private Function CopyMSIFile1() As Boolean
        Try
            CopyMSIFile1 = True
            Dim fso As FileSystemObject = New FileSystemObject
            Dim strSourceFile As Object = strMSIFilePath1 & strMSIFileName1
            If fso.FileExists(strSourceFile) Then

                objMSIFile = fso.GetFile(strSourceFile)
                strMapDrive = GetNextDrive()
                WshNetwork.MapNetworkDrive(strMapDrive & ":", "\\" & strComputer & "\c$")
                If (Err.Number <> 0) Then
                    CopyMSIFile1 = False
                    WshShell.Popup(Err.Number & ". There was an error mapping drive " & strMapDrive & " to " & strComputer & ". The most likely " & "cause of this error is that the Administrative shares on the machine (i.e.: " & "C$, Admin$) have been altered. Check the remote system to ensure the Admin " & "shares are available. Also, ensure this drive isn't already statically mapped on your local system." & vbCrLf & vbCrLf & "If the Remote Shares are not available, run the ""Restore Admin Shares"" tool.", 0, "Check the Administrative Shares", 16)
                End If

                objMSIFile.Copy(strMapDrive & ":\", True)
            Else
                CopyMSIFile1 = False
                WshShell.Popup("There was an problem verifying the existance installation file." & vbCrLf & vbCrLf & "Filename: " & UCase(strSourceFile) & vbCrLf & vbCrLf & "Please check your network connections, or rights to the parent server.", 0, "Error getting installation file", 16)
            End If
            objMSIFile = Nothing
        Catch ex As Exception
            CopyMSIFile1 = False
            MsgBox(ex.Message)
        End Try
    End Function
    ''' <summary>
    ''' Deletes the copied executable from the mapped drive root. It depends on strMapDrive and on
    ''' the mapping still existing, so it must run before removesharing.
    ''' </summary>
    Public Sub RemoveMSIFileABC()
        Call New FileSystemObject().GetFile(strMapDrive & ":\" & strMSIFileName1).Delete()
        objMSIFile = Nothing
    End Sub
    ''' <summary>
    ''' Deletes the copied MSI package from the same mapped drive root, under the same ordering
    ''' requirement as RemoveMSIFileABC.
    ''' </summary>
    Public Sub RemoveMSIFileTAX()
        Call New FileSystemObject().GetFile(strMapDrive & ":\" & strMSIFileName).Delete()
    End Sub

    ''' <summary>
    ''' Unmaps the letter chosen by GetNextDrive, ending the link to the target's C$ share.
    ''' </summary>
    Public Sub removesharing()
        WshNetwork.RemoveNetworkDrive(strMapDrive & ":")
    End Sub

    ''' <summary>
    ''' Starts from the letters C to Z, removes every letter already used by a local drive, and
    ''' returns the first one left. For example, with drives C, D and E present it returns F; if
    ''' every letter is taken, the result is an empty string.
    ''' </summary>
    Public Function GetNextDrive()
        Dim Drives, x
        Dim strDriveLetter

        Drives = "CDEFGHIJKLMNOPQRSTUVWXYZ"
        Dim fso As FileSystemObject = New FileSystemObject
        For Each x In fso.Drives
            Drives = Replace(Drives, x.DriveLetter, "")
        Next
        'Next available drive then
        strDriveLetter = Left(Drives, 1)
        GetNextDrive = strDriveLetter
    End Function


End Module
