Imports FormResizer
Imports System.Xml
Imports System.Text
Imports System.Text.RegularExpressions
Imports System.IO
''' <summary>
''' Dialog for editing the proxy server IP, port, user name and password, kept as attributes of one
''' proxySettings element in proxy.xml beside the executable.
''' </summary>
Public Class Frm_ProxySettings

    Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub
    Private Sub Frm_ProxySettings_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Me.Dispose(True)
    End Sub
    ''' <summary>
    ''' Fills the four text boxes from the attributes of /homeProxy/proxySettings. If the file is
    ''' absent or an attribute is missing, the exception is swallowed, so boxes filled before the
    ''' failure keep their values and the rest stay as designed.
    ''' </summary>
    Private Sub Frm_ProxySettings_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim objSetTheem As New SetTheem()
        objSetTheem.ApplyTheme(Me, ThemeType.Theem1)
        FormCaption1.CaptionLabel.Text = "<KEY_PROXY_SETTINGS>"
        Try
            Dim xml As System.Xml.XmlDocument = New System.Xml.XmlDocument
            Dim appPath As String = Application.StartupPath
            xml.Load(appPath + "\proxy.xml")
            WebTextBox1.Text = xml.SelectSingleNode("/homeProxy/proxySettings/@proxyserverIP").InnerText
            WebTextBox2.Text = xml.SelectSingleNode("/homeProxy/proxySettings/@proxyserverPort").InnerText
            WebTextBox3.Text = xml.SelectSingleNode("/homeProxy/proxySettings/@proxyUserName").InnerText
            WebTextBox4.Text = xml.SelectSingleNode("/homeProxy/proxySettings/@proxyPassword").InnerText
            xml = Nothing
        Catch ex As Exception

        End Try
    End Sub
    Private Function validateIP(ByVal str As String) As Boolean
        If Regex.IsMatch(str, "^(\d{1,2}|1\d\d|2[0-4]\d|25[0-5])\.(\d{1,2}|1\d\d|2[0-4]\d|25[0-5])\.(\d{1,2}|1\d\d|2[0-4]\d|25[0-5])\.(\d{1,2}|1\d\d|2[0-4]\d|25[0-5])$") Then
            Return True
        Else
            Return False
        End If
    End Function
    ''' <summary>
    ''' Validation runs only when the IP or port is filled in. With both empty, empty settings are
    ''' saved. If only the port is given, the IP error is shown first.
    ''' </summary>
    Private Sub Btn_Save_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Save.Click
        If Not (WebTextBox1.Text.ToString = "" And WebTextBox2.Text.ToString = "") Then
            If WebTextBox1.Text.ToString <> "" Then
                If Not validateIP(WebTextBox1.Text) Then
                    MessageBox.Show("<KEY_IP_ERROR>")
                    WebTextBox1.Focus()
                    Exit Sub
                End If
            Else
                MessageBox.Show("<KEY_IP_ERROR>")
                WebTextBox1.Focus()
                Exit Sub
            End If
            ' The port is only checked for being non-empty, so any text is accepted.
            If WebTextBox2.Text.ToString = "" Then
                MessageBox.Show("<KEY_PORT_TEXT>")
                WebTextBox2.Focus()
                Exit Sub
            End If
        End If
        ' Any existing file is deleted before createProxyXml writes a new one. If createProxyXml
        ' fails, it shows its own message and rethrows, so the catch here shows a second message.
        If File.Exists(Application.StartupPath + "\proxy.xml") Then
            Try
                File.Delete(Application.StartupPath + "\proxy.xml")
                Call createProxyXml()
                MessageBox.Show("<KEY_PROXY_CREATED>")
            Catch ex As Exception
                MessageBox.Show("<<KEY_PROXY_PROCCESS_ERROR>>")
            End Try
        Else
            Try
                Call createProxyXml()
                MessageBox.Show("<KEY_PROXY_CREATED>")
            Catch ex As Exception
                MessageBox.Show("<<KEY_PROXY_PROCCESS_ERROR>>")
            End Try
        End If
    End Sub
    ''' <summary>
    ''' Builds the XML text line by line and writes it to proxy.xml. Every local StringBuilder
    ''' refers to the same builder, because AppendLine returns the instance it was called on.
    ''' SecurityElement.Escape turns characters such as quotes and ampersands into entities, so the
    ''' values stay valid attribute text that Load can read back.
    ''' </summary>
    Public Sub createProxyXml()
        Try
            Dim _strExreporProxyXml As New StringBuilder
            Dim _strExreporProxyXmlHead As StringBuilder = _strExreporProxyXml.AppendLine("<homeProxy>")
            Dim _strExreporProxyXmlIP As StringBuilder = _strExreporProxyXml.AppendLine("<proxySettings proxyserverIP=""" + System.Security.SecurityElement.Escape(WebTextBox1.Text.ToString) + """")
            Dim _strExreporProxyXmlPort As StringBuilder = _strExreporProxyXml.AppendLine(" proxyserverPort=""" + System.Security.SecurityElement.Escape(WebTextBox2.Text.ToString) + """")
            Dim _strExreporProxyXmlUserName As StringBuilder = _strExreporProxyXml.AppendLine(" proxyUserName=""" + System.Security.SecurityElement.Escape(WebTextBox3.Text.ToString) + """")
            Dim _strExreporProxyXmlPassword As StringBuilder = _strExreporProxyXml.AppendLine(" proxyPassword=""" + System.Security.SecurityElement.Escape(WebTextBox4.Text.ToString) + """ />")
            Dim _strExreporProxyXmlHomeProxy As StringBuilder = _strExreporProxyXml.AppendLine("</homeProxy>")
            ' This StreamWriter constructor creates the file or overwrites it.
            Dim sw As StreamWriter = New StreamWriter(Application.StartupPath + "\proxy.xml")
            sw.Write(_strExreporProxyXml.ToString)
            sw.Close()
            sw.Dispose()
        Catch ex As Exception
            MessageBox.Show("<KEY_PROXY_FILE_CREATION_ERROR>")
            Throw
        End Try

    End Sub

    Private Sub Btn_Close_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Close.Click
        ' Closing raises FormClosing, which disposes the form.
        Me.Close()
    End Sub
End Class
