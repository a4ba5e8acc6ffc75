' Stand-in for the Windows Script Host COM classes (wshom.ocx, ProgIds "WScript.Shell" and "WScript.Network"; not
' available here): special folders, shortcuts (written as a small text file at the .lnk path), popups and network
' drive mapping (refused: there are no shares here). Only the members the callers use.
Imports System.Runtime.InteropServices

Namespace WScript

    <ProgId("WScript.Shell")>
    Public Class Shell
        ''' <summary>A special folder by its script name ("Desktop", "AllUsersDesktop", "Programs", "Startup" …).</summary>
        Public ReadOnly Property SpecialFolders(ByVal name As String) As String
            Get
                Select Case name.ToLowerInvariant()
                    Case "desktop" : Return Environment.GetFolderPath(Environment.SpecialFolder.DesktopDirectory)
                    Case "alluserdesktop", "allusersdesktop" : Return Environment.GetFolderPath(Environment.SpecialFolder.CommonDesktopDirectory)
                    Case "programs" : Return Environment.GetFolderPath(Environment.SpecialFolder.Programs)
                    Case "allusersprograms" : Return Environment.GetFolderPath(Environment.SpecialFolder.CommonPrograms)
                    Case "startup" : Return Environment.GetFolderPath(Environment.SpecialFolder.Startup)
                    Case "startmenu" : Return Environment.GetFolderPath(Environment.SpecialFolder.StartMenu)
                    Case "mydocuments" : Return Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments)
                    Case "favorites" : Return Environment.GetFolderPath(Environment.SpecialFolder.Favorites)
                End Select
                Return ""
            End Get
        End Property

        Public Function CreateShortcut(ByVal path As String) As Shortcut
            Return New Shortcut(path)
        End Function

        ''' <summary>Shows the text in a message box (the wait time is not kept); returns the button pressed.</summary>
        Public Function Popup(ByVal text As String, Optional ByVal secondsToWait As Object = Nothing, Optional ByVal title As Object = Nothing, Optional ByVal type As Object = Nothing) As Integer
            Return CInt(MessageBox.Show(text, CStr(If(title, "Windows Script Host"))))
        End Function
    End Class

    Public Class Shortcut
        Public Sub New(ByVal path As String)
            FullName = path
        End Sub
        Public ReadOnly Property FullName As String
        Public Property TargetPath As String = ""
        Public Property Arguments As String = ""
        Public Property WorkingDirectory As String = ""
        Public Property IconLocation As String = ""
        Public Property Description As String = ""
        Public Property Hotkey As String = ""
        Public Property WindowStyle As Integer = 1

        ''' <summary>Writes the shortcut as "key=value" lines at its path.</summary>
        Public Sub Save()
            Dim target As String = FullName
            If IO.Path.DirectorySeparatorChar = "/"c Then target = target.Replace("\"c, "/"c)
            IO.File.WriteAllLines(target, {"TargetPath=" & TargetPath, "Arguments=" & Arguments, "WorkingDirectory=" & WorkingDirectory,
                                           "IconLocation=" & IconLocation, "Description=" & Description, "Hotkey=" & Hotkey, "WindowStyle=" & WindowStyle})
        End Sub
    End Class

    <ProgId("WScript.Network")>
    Public Class Network
        Public ReadOnly Property ComputerName As String
            Get
                Return Environment.MachineName
            End Get
        End Property

        Public ReadOnly Property UserName As String
            Get
                Return Environment.UserName
            End Get
        End Property

        ''' <summary>Refused: there are no network shares to map here.</summary>
        Public Sub MapNetworkDrive(ByVal localName As String, ByVal remoteName As String, Optional ByVal updateProfile As Object = Nothing, Optional ByVal userName As Object = Nothing, Optional ByVal password As Object = Nothing)
            Throw New COMException("The network path " & remoteName & " was not found.", &H80070035)
        End Sub

        Public Sub RemoveNetworkDrive(ByVal name As String, Optional ByVal force As Object = Nothing, Optional ByVal updateProfile As Object = Nothing)
            Throw New COMException("This network connection does not exist: " & name, &H800708CA)
        End Sub
    End Class

End Namespace
