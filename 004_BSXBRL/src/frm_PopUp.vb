' Shows a pop-up banner whose background image and target address come from Sendoption, which must
' run before any click so PopUpurl is set. Clicking the label opens that address, double-clicking
' the form appends an encrypted key to it, and both go through OpenUrl, which picks a browser from
' the Internet Explorer version in the registry. Escape or clicking the picture closes the form.
Imports Microsoft.Win32
Imports App

Public Class frm_PopUp

    ''' <summary>
    ''' Stays empty until Sendoption runs, so earlier clicks pass an empty address to OpenUrl.
    ''' </summary>
    Dim PopUpurl As String = ""
    Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    Private Sub frm_PopUp_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Escape Then Me.Close()
    End Sub

    Private Sub frm_PopUp_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        AllowRunMain = True
        SessionState.ShowError("AppLoad")
    End Sub

    Public Sub Sendoption(ByVal BannerPath As String, ByVal bannerurl As String)
        PopUpurl = bannerurl

        ' A path without an extension, such as "banner", or a missing file leaves the background
        ' unchanged.
        If Len(System.IO.Path.GetExtension(BannerPath)) > 0 AndAlso System.IO.File.Exists(BannerPath) Then
            Me.BackgroundImage = Image.FromFile(BannerPath)
        End If

    End Sub

    Private Sub PictureBox1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox1.Click
        Me.Close()
    End Sub

    Private Sub lblOpenBrasatiaSite_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblOpenBrasatiaSite.Click
        OpenUrl(PopUpurl)
    End Sub

    Private Sub frm_PopUp_DoubleClick(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.DoubleClick
        ' The encrypted key is joined straight onto the stored address with no separator.
        OpenUrl(PopUpurl & "" & Frm_Splash.Encrypt(XBRL.CDKeyFull, "YOUR_ENCRYPTION_KEY"))
    End Sub

    Public Sub OpenUrl(ByVal url As String)
        ' Any failure, including a missing registry key, is swallowed so the pop-up stays open.
        Try

            ' Val reads the leading number, so "11.0.9600" gives 11 and starts Internet Explorer;
            ' otherwise Chrome, then Firefox, then the default handler are tried until one starts.
            If Val(GetIEVersion()) > 9 Then
                System.Diagnostics.Process.Start("IExplore.exe", url)
            Else
                Try
                    Dim objProcess As System.Diagnostics.Process = System.Diagnostics.Process.Start("chrome.exe", url)
                    Exit Sub
                Catch ex As Exception
                End Try

                Try
                    Dim objProcess As System.Diagnostics.Process = System.Diagnostics.Process.Start("firefox.exe", url)
                    Exit Sub
                Catch ex As Exception
                End Try

                Dim objProcess1 As System.Diagnostics.Process = System.Diagnostics.Process.Start(url)
            End If

        Catch ex As Exception
        End Try
    End Sub


    Public Function GetIEVersion() As String
        Dim rv As String
        rv = Registry.LocalMachine.OpenSubKey("SOFTWARE\Microsoft\Internet Explorer").GetValue("Version")
        Return rv
    End Function

    Private Sub lblOpenBrasatiaSite_Click_1(ByVal sender As Object, ByVal e As EventArgs)
        OpenUrl("https://www.vendor.example/bsxbrl_registration_payment/")
    End Sub

    Private Sub PictureBox1_Click_1(ByVal sender As Object, ByVal e As EventArgs)
        OpenUrl("https://www.vendor.example/registration/")
    End Sub

    Private Sub frm_PopUp_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles Me.FormClosing
        AppSettings.IsRefreshing = False
    End Sub
End Class
