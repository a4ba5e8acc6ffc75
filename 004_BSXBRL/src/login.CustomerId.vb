' Fetches a customer id from a remote web service on form load, stores it as the application
' watermark, and fills the key, registration and customer id fields. The service call goes through
' a proxy only when SharedClass.GetProxySetting supplies a host and a port. An exception during
' the fetch is logged and swallowed, so loading continues with the previous watermark.
' IsYearActivated checks per-year activation flags.
Imports DevExpress.XtraBars.Docking
Partial Public Class login
    Inherits System.Windows.Forms.Form

    Private Sub FetchCustomerId()
        Try
            ' Create the web service object. (Note the Web reference name).'
            Dim cis As New com.lansavia.www.AuthHeader

            ' Or provide your own credentials. These override UseDefaultCredentials. '
            cis.UserName = "<service-user>"
            cis.Password = "<service-password>"

            Dim objService As New com.lansavia.www.Service1

            Dim appServerIP = ""
            Dim appServerPort As Integer = 0
            Dim appServerUserName = ""
            Dim appServerPassword = ""

            SharedClass.GetProxySetting(XBRLFilePath, appServerIP, appServerPort, appServerUserName, appServerPassword)

            Dim I As String
            ' Setup the proxy if required. If username and password for proxy is '
            ' provided then apply those credentials on the proxy otherwise use the corresponding settings of service object itself. '
            If appServerIP.Length > 0 And appServerPort > 0 Then
                Dim p As New System.Net.WebProxy("http://" & appServerIP & ":" & CStr(appServerPort))
                ' Both user name and password must be non-empty. If either is missing, the
                ' process's default credentials are used.
                If (appServerUserName <> "" And appServerPassword <> "") Then
                    ' Use Proxy Credentials'
                    Dim cr As New System.Net.NetworkCredential(appServerUserName, appServerPassword)
                    p.Credentials = cr
                Else
                    p.Credentials = System.Net.CredentialCache.DefaultCredentials
                End If
                objService.Proxy = p
            End If

            objService.AuthHeaderValue = cis
            I = CStr(objService.GetCusID(XBRL.CDKeyFull))
            ' A blank or whitespace-only id clears the watermark instead of storing spaces.
            If Trim(I) <> "" Then
                App.AppSettings.Watermark = I
            Else
                App.AppSettings.Watermark = ""
            End If

        Catch ex As Exception
            FileUtility.Log("Login" & ex.Message)
        End Try
    End Sub

    Private Sub OnFormLoad(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            ' FetchCustomerId handles its own exceptions, so this Try only guards anything thrown
            ' outside its handler.
            FetchCustomerId()
        Catch ex As Exception
        End Try

        txt_cdkey.Text = Trim(XBRL.CDKeyFull)
        txt_registrationid.Text = Trim(XBRL.RegistrationID)
        ' Shows the fetched id, an empty string, or the earlier watermark if the fetch failed.
        txt_customerid.Text = App.AppSettings.Watermark

        FirstLoad()
        App.AppSettings.ShowGridLines = True
        LoadCompanies()

        ' VB's Or evaluates all three conditions, and any one of them hides the register button.
        If XBRL.MaxYearAllowed_New < AccountYear Or App.AppSettings.Rate < CDbl(Date.MinValue.ToString("yyyyMMdd")) Or XBRL.IsDemo Then
            btn_Reg.Visible = False
        End If
    End Sub

    Private Sub HandlePaint(sender As Object, e As PaintEventArgs)

    End Sub

    Private Function IsYearActivated(year As Integer) As Boolean

        _flagTwo = False

        FileUtility.Log("Is App Activated:" & XBRL.MaxYearAllowed_New.ToString())

        ' Years before 2011 fall through and return False, even in demo mode.
        If year = 2011 Then
            Return (XBRL.Is2011Activated Or XBRL.IsActivatedForAllYears Or XBRL.IsDemo)
        End If
        If year = 2012 Then
            Return (XBRL.Is2012Activated Or XBRL.IsActivatedForAllYears Or XBRL.IsDemo)
        End If

        If year >= 2013 Then
            ' Example: MaxYearAllowed_New of 2015 accepts 2013 through 2015 and rejects 2016
            ' unless in demo mode.
            If XBRL.MaxYearAllowed_New >= year = True Or XBRL.IsDemo Then
                Return True
            End If
        End If
        _flagTwo = False
        Return False
    End Function

End Class
