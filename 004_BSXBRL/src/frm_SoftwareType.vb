' Lets the user choose how the program runs before this form closes: the single choice sets
' XBRL.Type to Normal, while the multi choice opens a context menu that either sets Multi or
' launches the server installer and ends the program. Load must run before a click on btn_Multi,
' because the click shows whatever menu Load attached. DeleteShortCut is a separate routine that
' manages a desktop shortcut to the same installer.
Imports System.IO
Public Class frm_SoftwareType


    Private Sub btn_single_Click(sender As Object, e As EventArgs) Handles btn_single.Click
        XBRL.Type = XBRL.XBRLType.Normal
        App.AppSettings.IsCompact = False

        App.FormCloser.CloseForm(Me)

    End Sub

    Private Sub btn_Multi_Click(sender As Object, e As EventArgs) Handles btn_Multi.Click
        ' Shows the menu just below the button, 39 pixels in from its left edge.
        btn_Multi.ContextMenuStrip.Show(btn_Multi, New Point(39, btn_Multi.Size.Height))
    End Sub

    Private Sub InstalServerToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles InstalServerToolStripMenuItem.Click
        Dim s As New Process()
        s.StartInfo.WorkingDirectory = System.Windows.Forms.Application.StartupPath
        s.StartInfo.FileName = System.Windows.Forms.Application.StartupPath & "\Installer\SetupServer.exe"

        Dim result As Boolean = s.Start()
        End
    End Sub

    Public Sub DeleteShortCut()
        Try

            Dim f As New Scripting.FileSystemObject
            Dim ocatshortcut As Object
            Dim oshortcut As Object

            Dim sdestpath As String = Environment.GetFolderPath(Environment.SpecialFolder.Desktop)
            Dim sdestPathLocal As String
            'shortcut is located inside current user desktop

            Try
                ' Every shortcut step below needs this WScript.Shell object, so if it cannot be
                ' created the routine returns without doing anything.
                ocatshortcut = CreateObject("Wscript.shell")
            Catch ex As Exception
                Exit Sub
            End Try

            ' All the work below runs only when that .lnk file is absent from the current user's
            ' desktop.
            If Not File.Exists(sdestpath + "\$(My.Application.Info.ProductName).lnk") Then
                Try
                    f.DeleteFile(sdestpath + "\$(My.Application.Info.ProductName).url")
                Catch ex As Exception
                    Exit Try
                End Try
                Try
                    f.DeleteFile(sdestpath + "\$(My.Application.Info.ProductName).lnk")
                Catch ex As Exception
                End Try
                Try
                    ' If the file still exists after the deletes, the routine returns before any
                    ' shortcut is created.
                    If File.Exists(sdestpath + "\$(My.Application.Info.ProductName).lnk") Then
                        Exit Sub
                    Else
                        f.DeleteFile(sdestpath + "\$(My.Application.Info.ProductName).lnk")
                    End If

                Catch ex As Exception
                    Try

                        ' On failure, the same check and delete are repeated on the all-users
                        ' desktop.
                        sdestpath = CreateObject("WScript.Shell").SpecialFolders("AllUsersDesktop")

                        If File.Exists(sdestpath + "\$(My.Application.Info.ProductName).lnk") Then
                            Exit Sub
                        Else
                            f.DeleteFile(sdestpath + "\$(My.Application.Info.ProductName).lnk")
                        End If

                    Catch ex1 As Exception
                        Exit Try
                    End Try

                    Exit Try
                End Try

                Try
                    ' Builds a shortcut on the current user's desktop that starts SetupServer.exe
                    ' in a normal window. Any COM error here is swallowed.
                    sdestPathLocal = ocatshortcut.SpecialFolders("Desktop")
                    oshortcut = ocatshortcut.CreateShortcut(sdestPathLocal + "\$(My.Application.Info.ProductName).lnk")

                    oshortcut.TargetPath = System.Windows.Forms.Application.StartupPath & "\Installer\SetupServer.exe"
                    oshortcut.WindowStyle = 1
                    oshortcut.Description = "Ket toan thong minh"
                    oshortcut.IconLocation = System.Windows.Forms.Application.StartupPath & "\KTXL.ico"
                    oshortcut.Arguments = ""

                    oshortcut.WorkingDirectory = System.Windows.Forms.Application.StartupPath
                    oshortcut.Save()
                Catch ex As Exception
                End Try
            End If


        Catch ex As Exception

            ' Any error anywhere in the routine is ignored, so callers get no signal that it
            ' failed.
            Exit Try

        End Try

    End Sub

    Private Sub InstalClientToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles InstalClientToolStripMenuItem.Click
        XBRL.Type = XBRL.XBRLType.Multi
        App.AppSettings.IsCompact = 0
        App.FormCloser.CloseForm(Me)

    End Sub

    Private Sub frm_SoftwareType_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        ' Enter closes the form without touching XBRL.Type or IsCompact, so their earlier values
        ' stay in place.
        If e.KeyCode = Keys.Enter Then
            App.FormCloser.CloseForm(Me)
        End If
    End Sub

    Private Sub frm_SoftwareType_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Attaches the menu that btn_Multi_Click shows.
        btn_Multi.ContextMenuStrip = ContextMenuStrip1
    End Sub
End Class
