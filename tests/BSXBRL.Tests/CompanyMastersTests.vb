Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Text
Imports BSXBRL
Imports System.Windows.Forms
Imports Xunit

''' <summary>Company masters (issue 11): the company prefill from the registry portal by CIN.</summary>
Public Class CompanyMastersTests

    ''' <summary>A registry portal stand-in on loopback: a captcha image, then the company page; it keeps each request.</summary>
    Private NotInheritable Class PortalStandIn
        ''' <summary>
        ''' Port 0 has the OS pick a free loopback port when Start runs, so tests must read the real
        ''' port from LocalEndpoint only after calling Start.
        ''' </summary>
        Public ReadOnly Listener As New TcpListener(IPAddress.Loopback, 0)
        ''' <summary>
        ''' Each entry is the request line, a space, then the body, in arrival order; tests index
        ''' into it, so the captcha fetch must come before the form post.
        ''' </summary>
        Public ReadOnly Requests As New List(Of String)
        ''' <summary>
        ''' Returned as UTF-8 for every request whose request line does not contain "captcha.do".
        ''' </summary>
        Public Page As String

        ''' <summary>
        ''' The accept loop runs on a background thread so a listener that is never stopped cannot
        ''' keep the test process alive.
        ''' </summary>
        Public Sub Start()
            Listener.Start()
            Dim t As New Threading.Thread(AddressOf Serve) With {.IsBackground = True}
            t.Start()
        End Sub

        ''' <summary>
        ''' Handles one connection at a time: read the headers up to the blank line, read the body,
        ''' log it, reply with Connection: close, dispose, then accept again. Listener.Stop makes
        ''' AcceptTcpClient throw, and the empty Catch lets the thread end quietly.
        ''' </summary>
        Private Sub Serve()
            Try
                Do
                    Using c As TcpClient = Listener.AcceptTcpClient(), s As NetworkStream = c.GetStream()
                        Dim r As New StreamReader(s, Encoding.ASCII)
                        Dim head As String = r.ReadLine(), line As String, length As Integer
                        Do
                            line = r.ReadLine()
                            ' "Content-Length:" is 15 characters, so Substring(15) keeps the
                            ' number with its leading space, which CInt accepts; "Content-Length:
                            ' 42" gives 42.
                            If line.StartsWith("Content-Length:", StringComparison.OrdinalIgnoreCase) Then length = CInt(line.Substring(15))
                        Loop Until line = ""
                        ' With no Content-Length header, length stays 0 and body(-1) is an empty
                        ' array, so a GET is logged as its request line plus a trailing space.
                        Dim body(length - 1) As Char
                        ' The body is read through the same StreamReader because it may already
                        ' have buffered bytes past the headers. Content-Length is counted as
                        ' characters here, which matches ASCII form data.
                        If length > 0 Then r.ReadBlock(body, 0, length)
                        SyncLock Requests : Requests.Add(head & " " & New String(body)) : End SyncLock
                        Dim payload As Byte()
                        ' Captcha requests get a blank 8x8 PNG, so code that decodes the image
                        ' gets a valid bitmap.
                        If head.Contains("captcha.do") Then
                            Using bmp As New Drawing.Bitmap(8, 8), ms As New MemoryStream()
                                bmp.Save(ms, Drawing.Imaging.ImageFormat.Png) : payload = ms.ToArray()
                            End Using
                        Else
                            payload = Encoding.UTF8.GetBytes(Page)
                        End If
                        ' Content-Length counts the payload bytes, not characters. Connection:
                        ' close tells the client not to reuse the socket, matching the
                        ' one-request-per-connection loop.
                        Dim header As Byte() = Encoding.ASCII.GetBytes("HTTP/1.1 200 OK" & vbCrLf & "Content-Length: " & payload.Length & vbCrLf & "Connection: close" & vbCrLf & vbCrLf)
                        s.Write(header, 0, header.Length) : s.Write(payload, 0, payload.Length)
                    End Using
                Loop
            Catch ex As Exception
            End Try
        End Sub
    End Class

    ''' <summary>Sends the portal's https address to the loopback stand-in, for this test only.</summary>
    Private NotInheritable Class ToLoopback
        Implements IWebRequestCreate
        ''' <summary>
        ''' Shared because the registered creator is a single instance; each test sets Port to its
        ''' own listener before registering, and the latest value wins.
        ''' </summary>
        Public Shared Port As Integer
        Public Function Create(uri As Uri) As WebRequest Implements IWebRequestCreate.Create
            ' Keeps the path and query but swaps the scheme, host and port, so the code's https
            ' requests arrive as plain http on the loopback port with the same path, such as
            ' /mcafoportal/captcha.do.
            Return WebRequest.CreateHttp("http://127.0.0.1:" & Port & uri.PathAndQuery)
        End Function
    End Class

    <Fact>
    Public Sub PrefillReadsTheCompanyFromThePortalPageAfterTheCaptcha()
        ' The values the asserts expect sit in the cells right after " BASIC DETAILS OF COMPANY"
        ' and " CLASS OF COMPANY"; the first table's lone "City or Town" cell and the "x" cell are
        ' decoys around them.
        Dim portal As New PortalStandIn With {.Page =
            "<html><body><table><tr><td>City or Town</td></tr></table><table><tr>" &
            "<td>x</td><td> CORPORATE IDENTITY NUMBER</td><td>U72200MH2009PTC123456</td><td> Registered Office Address of the Company</td>" &
            "<td> BASIC DETAILS OF COMPANY</td><td>ACME PRIVATE LIMITED</td><td> CLASS OF COMPANY</td><td>Private</td>" &
            "</tr></table></body></html>"}
        portal.Start()
        ' Read only after Start, since the listener was created with port 0.
        ToLoopback.Port = CType(portal.Listener.LocalEndpoint, IPEndPoint).Port
        ' From here on, any https request made through WebRequest under this prefix in this
        ' process goes to ToLoopback.
        WebRequest.RegisterPrefix("https://www.mca.gov.in/", New ToLoopback())
        Try
            Dim com As Cls_ComPrefil
            ' Closes any modal window GetComDetails opens during the call, so the call returns
            ' instead of blocking the test.
            Using New DialogCloser()
                com = New CompanyPrefill().GetComDetails("U72200MH2009PTC123456")
            End Using
            Assert.Equal("ACME PRIVATE LIMITED", com.Company_Name)
            Assert.Equal("Private", com.Class_of_Company)
            Assert.Equal("U72200MH2009PTC123456", com.CIN)
            ' The captcha must be fetched first as a GET; the second request must carry the CIN in
            ' its body. userEnteredCaptcha is matched only as a prefix, so any entered value
            ' passes.
            Assert.StartsWith("GET /mcafoportal/captcha.do", portal.Requests(0))
            Assert.Contains("companyID=U72200MH2009PTC123456&userEnteredCaptcha=", portal.Requests(1))
        Finally
            ' Stopping the listener ends the serve thread; the prefix registration stays for the
            ' rest of the process.
            portal.Listener.Stop()
        End Try
    End Sub

    <Fact>
    Public Sub LedgerPickerListsOnlyLedgersWithoutChildrenOfTheChosenSide()
        Dim t As New DataTable("TBSCHLDR")
        ' Only these six columns are built; a column the picker reads but this table lacks would
        ' fail the test.
        t.Columns.Add("BSIDlink", GetType(String)) : t.Columns.Add("trial", GetType(Integer)) : t.Columns.Add("cslink", GetType(Double))
        t.Columns.Add("gllink", GetType(String)) : t.Columns.Add("clbalance", GetType(Double)) : t.Columns.Add("bsclass", GetType(String))
        ' Cash and Bank carry cslink 10 under side A. Loans is on side L. Per the test name,
        ' Current assets is dropped because it has children, and Loans because it is not on the
        ' chosen side.
        t.Rows.Add("A", 0, 0, "Current assets", 10, "") : t.Rows.Add("A", 0, 10, "Cash", 11, "")
        t.Rows.Add("A", 0, 10, "Bank", 12, "") : t.Rows.Add("L", 0, 0, "Loans", 20, "")
        Dim ds As New DataSet() : ds.Tables.Add(t)
        Dim f As New Frm_Ledger()
        f.SendOption(ds, 1, "A", "L", 300, 0, 0)
        f.Show()
        Dim box As TextBox = CType(f.Controls.Find("txt_ledger", True)(0), TextBox)
        ' Setting a value and then clearing it raises TextChanged twice, so the list is rebuilt
        ' for an empty filter; assigning "" to an already empty box would raise nothing.
        box.Text = "x" : box.Text = ""
        Dim list As ListView = CType(f.Controls.Find("lst_ledger", True)(0), ListView)
        ' SubItems(1) holds the ledger name, and the expected order follows the table rows.
        Assert.Equal({"Cash", "Bank"}, list.Items.Cast(Of ListViewItem)().Select(Function(i) i.SubItems(1).Text).ToArray())
        f.Close()
    End Sub
    <Fact>
    Public Sub AdvanceSettingsSaveWritesTheChosenCodesToTheCompanyDatabase()
        ' A unique file name per run keeps repeated or parallel tests from sharing one database.
        Dim mdb As String = Path.Combine(Path.GetTempPath(), "bhadv" & Guid.NewGuid().ToString("N") & ".mdb")
        ' The tests open a zero-byte file as an empty database.
        File.WriteAllBytes(mdb, New Byte() {})
        Using con As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & mdb)
            con.Open()
            Call New OleDbCommand("CREATE TABLE AdvanceSettings (AllBorder INTEGER, PageLayout INTEGER, HeaderBold INTEGER, NoSpace INTEGER)", con).ExecuteNonQuery()
            ' Starts at 3, 2, 0, 4; after the save the test expects 2, 2, 1, 4. So AllBorder and
            ' HeaderBold follow the two Yes buttons, while PageLayout and NoSpace keep their
            ' stored values.
            Call New OleDbCommand("INSERT INTO AdvanceSettings VALUES (3, 2, 0, 4)", con).ExecuteNonQuery()
        End Using
        Dim settings As Type = GetType(Frm_AdvanceSettings).Assembly.GetType("App.AppSettings")
        ' ConnectionString holds only the provider prefix; the file comes from SourcePath, which
        ' the form must append.
        settings.GetField("ConnectionString").SetValue(Nothing, "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=")
        settings.GetField("SourcePath").SetValue(Nothing, mdb)
        Dim f As New Frm_AdvanceSettings()
        ' The form itself is kept open; only other modal windows, such as a message the save
        ' shows, are closed.
        Using New DialogCloser(f)
            f.Show()
            CType(f.Controls.Find("RadBtn_Alb_Yes", True)(0), RadioButton).Checked = True
            CType(f.Controls.Find("RadBtn_Bold_Yes", True)(0), RadioButton).Checked = True
            CType(f.Controls.Find("btn_Save", True)(0), Button).PerformClick()
        End Using
        ' A successful save closes and disposes the form.
        Assert.True(f.IsDisposed)
        ' PageNumber is expected to take the stored PageLayout value 2.
        Assert.Equal(2, CInt(settings.GetField("PageNumber").GetValue(Nothing)))
        Using con As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & mdb)
            con.Open()
            Dim r As OleDbDataReader = New OleDbCommand("SELECT AllBorder, PageLayout, HeaderBold, NoSpace FROM AdvanceSettings", con).ExecuteReader()
            Assert.True(r.Read())
            Assert.Equal({2, 2, 1, 4}, Enumerable.Range(0, 4).Select(Function(i) CInt(r(i))).ToArray())
            r.Close()
        End Using
        ' Opened again, the form shows the saved choice.
        Dim again As New Frm_AdvanceSettings()
        ' No DialogCloser is active here, so loading must not show any modal window or the test
        ' would hang.
        again.Show()
        Assert.True(CType(again.Controls.Find("RadBtn_Alb_Yes", True)(0), RadioButton).Checked)
        again.Close()
    End Sub
    <Fact>
    Public Sub FooterMasterListsTheFootersOfItsDatabase()
        Dim mdb As String = Path.Combine(Path.GetTempPath(), "bhfoot" & Guid.NewGuid().ToString("N") & ".mdb")
        File.WriteAllBytes(mdb, New Byte() {})
        Dim conStr As String = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & mdb
        Using con As New OleDbConnection(conStr)
            con.Open()
            ' The subnodes table stays empty; the footer table holds the one row ft_id 4,
            ' "Signature".
            For Each sql As String In {"CREATE TABLE t_footer (ft_id INTEGER, ft_name TEXT(50), ft_data MEMO, ft_flag INTEGER, cm_id INTEGER)",
                                       "CREATE TABLE t_footer_subnodes (fsn_subnodes TEXT(50), fsn_name TEXT(50), fsn_node TEXT(50))",
                                       "INSERT INTO t_footer VALUES (4, 'Signature', '<p>For the board</p>', 0, 0)"}
                Call New OleDbCommand(sql, con).ExecuteNonQuery()
            Next
        End Using
        Dim key As String = ""
        ' The same key goes to InitialiseConn and then to ReportSubtitle, which ties the form to
        ' the connection opened on conStr.
        Call New RemoteClass.RemoteServer().InitialiseConn(key, conStr, Application.StartupPath)
        GetType(frm_FooterMaster).Assembly.GetType("App.AppSettings").GetField("ReportSubtitle").SetValue(Nothing, key)
        Using f As New frm_FooterMaster()
            ' The reload after a save or a delete.
            GetType(frm_FooterMaster).GetMethod("footer_load", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(f, Nothing)
            Dim list As ListView = CType(f.Controls.Find("lst_footers", True)(0), ListView)
            ' Each item shows ft_id as its text and ft_name as subitem 1, so the single row reads
            ' "4|Signature".
            Assert.Equal({"4|Signature"}, list.Items.Cast(Of ListViewItem)().Select(Function(i) i.Text & "|" & i.SubItems(1).Text))
            ' The chosen footer, updated under its own name, is no duplicate of itself.
            CType(f.Controls.Find("btn_Save", True)(0), Button).Text = "Update"
            CType(f.Controls.Find("txt_TempName", True)(0), TextBox).Text = "Signature"
            ' intcdnm 4 is the ft_id of the row being updated, so the duplicate-name check skips
            ' that row and valid returns True.
            GetType(frm_FooterMaster).GetField("intcdnm", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).SetValue(f, 4)
            ' Any message valid shows is closed, so a failing check returns False instead of
            ' blocking.
            Using New DialogCloser()
                Assert.True(CBool(GetType(frm_FooterMaster).GetMethod("valid", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(f, Nothing)))
            End Using
        End Using
    End Sub
    <Fact>
    Public Sub AuditorLookupReadsTheMemberNameFromTheResultTable()
        ' The name sits in a td next to a th label, inside a nested table.
        Dim portal As New PortalStandIn With {.Page =
            "<html><body><table><tr><td><table><tr><th> Membership Number </th><td>123456</td></tr>" &
            "<tr><th> Name of the member </th><td>RAVI KUMAR</td></tr></table></td></tr></table></body></html>"}
        portal.Start()
        ToLoopback.Port = CType(portal.Listener.LocalEndpoint, IPEndPoint).Port
        WebRequest.RegisterPrefix("https://www.mca.gov.in/", New ToLoopback())
        ' Both hosts go to one listener, so requests to either get the same Page.
        WebRequest.RegisterPrefix("https://www.icai.org/", New ToLoopback())
        Try
            Using New DialogCloser()
                ' Every non-captcha request returns this page, so the name must come from the cell
                ' beside " Name of the member ".
                Assert.Equal("RAVI KUMAR", New CompanyPrefill().GetAuditorNameByMembershipNo("123456"))
            End Using
        Finally
            portal.Listener.Stop()
        End Try
    End Sub
    <Fact>
    Public Sub SelectCompanySettingsReadTheCompanyDatabaseWhenTheRowHasNoPath()
        Dim mdb As String = Path.Combine(Path.GetTempPath(), "bhsel" & Guid.NewGuid().ToString("N") & ".mdb")
        File.WriteAllBytes(mdb, New Byte() {})
        Dim settings As Type = GetType(Frm_SelectComp).Assembly.GetType("App.AppSettings")
        settings.GetField("ConnectionString").SetValue(Nothing, "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=")
        ' An empty SourcePath models a row with no path, so the database file is supplied only
        ' through CompanyName2.
        settings.GetField("SourcePath").SetValue(Nothing, "")
        settings.GetField("CompanyName2").SetValue(Nothing, mdb)
        Using f As New Frm_SelectComp()
            ' Invoked without showing the form; the assert after the form is disposed reads the
            ' connection it left in AppSettings.
            GetType(Frm_SelectComp).GetMethod("Update_Tax", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(f, Nothing)
        End Using
        ' The settings are read over the company database the double-click connected to, not an empty one.
        Assert.EndsWith(mdb.ToLower(), CStr(settings.GetField("Connection").GetValue(Nothing)))
    End Sub
End Class
