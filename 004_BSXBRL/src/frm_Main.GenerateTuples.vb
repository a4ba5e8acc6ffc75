' Part of the main MDI form. It decides whether a feature is on by combining a remote-server table
' with a web-service check, and it opens the XML generation window that matches AppSettings
' values. It also builds a Tuples drop-down from ReportDataSet, whose entries open fill forms.
' Child windows are kept as single instances in FormRegistry: each opener creates a form when the
' stored one is Nothing or closed, and otherwise brings the existing one forward. LoadDataSets
' must fill ReportDataSet before BuildTuplesMenu reads it, and BuildTuplesMenu ends by calling
' RefreshTuplesMenu so visibility rules apply to the new items.
Imports WebControlCS.RegionControl

Imports Ionic
Imports Ionic.Zip
Imports Ionic.Crc
Imports Ionic.Zlib
Imports System.IO.Compression
Imports App
Partial Public Class frm_Main
    Inherits System.Windows.Forms.Form

#Region "Indas"
    ''' <summary>
    ''' Returns whether the feature is on, drawing on several sources. In demo mode a configured
    ''' flag alone decides. Otherwise a remote table is loaded into dtp. When the connection check
    ''' passes, a web-service result (or a dtp value if the call fails) is written back to the
    ''' server and compared with a configured value. Without a connection, the answer comes from how
    ''' many dtp rows match a filter. Any exception is logged and the method falls through to the
    ''' last return.
    ''' </summary>
    Public Function IsIndasApplicable() As Boolean
        Try
            If XBRL.IsDemo Then
                ' In demo mode no server or web call happens, and the configured flag is the
                ' result.
                Return ManifestKeyHolder.GetInt(186404) <> 0
            End If
            ' dtp is filled by GetDataTable below, and every later branch reads it, including the
            ' fallback used when the web service throws.
            Dim dtp As System.Data.DataTable = DataTableFactory.CreateDataTable()
            SessionState.ShowError(ManifestDataHolder.GetString2(321932))
            ' The second argument joins ReportFileName, UserName and a fixed suffix; LoadDataSets
            ' builds the same value for its connection.
            _remoteServer.InitialiseConn(AppSettings.ReportSubtitle, AppSettings.ReportFileName & AppSettings.UserName & ManifestDataHolder.GetString2(45517), AppPaths2.GetServerPath(), ManifestKeyHolder.GetInt(186408))
            ' AppSettings.LastMessage is passed along here and tested later to detect a
            ' server-side message, instead of relying on exceptions.
            _remoteServer.GetDataTable(AppSettings.ReportSubtitle, ManifestDataHolder.GetString2(321979), AppSettings.LastMessage, dtp, ManifestDataHolder.GetString2(5448))
            If SessionState.CheckConnection() Then
                Dim msg As String = ""
                ' cdksg starts from a configured default, so the later comparison still has a
                ' value if neither the web call nor the dtp fallback assigns one.
                Dim cdksg As Integer = ManifestKeyHolder.GetInt(186412)
                Try
                    Dim scompany_update As BSXBRL.com.lansavia.www.AuthHeader = New BSXBRL.com.lansavia.www.AuthHeader()
                    scompany_update.UserName = "SERVICE_USER"
                    scompany_update.Password = "SERVICE_PASSWORD"
                    Dim iu As New BSXBRL.com.lansavia.www.Service1()
                    Dim xbrlprot As String = ""
                    Dim xbrlport As Integer = ManifestKeyHolder.GetInt(186416)
                    Dim xbrlusername As String = ""
                    Dim xbrlpasswd As String = ""
                    ' The four proxy variables are passed to GetProxySettings, and the test below
                    ' decides from their values whether a proxy is set up at all.
                    SessionState.GetProxySettings(AppPaths2.GetServerPath(), xbrlprot, xbrlport, xbrlusername, xbrlpasswd)
                    ' A proxy is used only when both the host text length and the port exceed
                    ' configured minimums; otherwise the service proxy keeps its default
                    ' connection.
                    If Len(xbrlprot) > ManifestKeyHolder.GetInt(186420) And xbrlport > ManifestKeyHolder.GetInt(186424) Then
                        ' The proxy address is a fixed prefix, the host, a separator and the port
                        ' text, concatenated in that order.
                        Dim uio As System.Net.WebProxy = New System.Net.WebProxy(ManifestDataHolder.GetString2(158636) & xbrlprot & ManifestDataHolder.GetString2(80676) & IndexFormatter.ToText(xbrlport))
                        ' Explicit credentials are built only when both the user-name and password
                        ' comparisons with the empty string give the configured results; in every
                        ' other case the process's default credentials are given to the proxy.
                        If App.StringComparer.CompareString(xbrlusername, "", ManifestKeyHolder.GetInt(186428) <> 0) <> ManifestKeyHolder.GetInt(186432) And App.StringComparer.CompareString(xbrlpasswd, "", ManifestKeyHolder.GetInt(186436) <> 0) <> ManifestKeyHolder.GetInt(186440) Then
                            Dim cre As System.Net.NetworkCredential = New System.Net.NetworkCredential(xbrlusername, xbrlpasswd)
                            uio.Credentials = cre
                        Else
                            uio.Credentials = System.Net.CredentialCache.DefaultCredentials
                        End If
                        iu.Proxy = uio
                    End If
                    ' The auth header is attached to the service object before CheckModule is
                    ' called, so the call is made with it.
                    iu.AuthHeaderValue = scompany_update
                    ' The service reply is cleaned, converted to a number and then to Integer.
                    ' CInt rounds to the nearest whole number, with halves going to the even
                    ' neighbour, so 2.5 becomes 2 and 3.5 becomes 4.
                    cdksg = CInt(NumberConverter.Format(SessionState.Clean(iu.CheckModule(XBRL.CDKeyFull))))
                Catch ex As Exception
                    ' If the web call throws, the value falls back to a column of a configured dtp
                    ' row, but only when dtp has more rows than a configured count; otherwise
                    ' cdksg keeps its default.
                    If dtp.Rows.Count > ManifestKeyHolder.GetInt(186444) Then
                        cdksg = CInt(NumberConverter.Format(SessionState.Clean(dtp.Rows(ManifestKeyHolder.GetInt(186448))(ManifestDataHolder.GetString2(19943)))))
                    End If
                End Try

                ' cdksg is logged before it is written back, whichever source it came from.
                SessionState.ShowError(ManifestDataHolder.GetString2(322173) & cdksg)
                ' The statement text differs depending on whether dtp has more rows than a
                ' configured count, and both forms embed cdksg between fixed pieces.
                If dtp.Rows.Count > ManifestKeyHolder.GetInt(186452) Then
                    msg = ManifestDataHolder.GetString2(322212) & cdksg & ManifestDataHolder.GetString2(322283)
                Else
                    msg = ManifestDataHolder.GetString2(322368) & cdksg & ManifestDataHolder.GetString2(322526)
                End If
                ' The statement runs on the remote server; its return value is converted, but
                ' success is judged by LastMessage below.
                Dim msgst As Integer = IntConverter.ToInteger(_remoteServer.ExecuteNonQueryNew(AppSettings.ReportSubtitle, msg, AppSettings.LastMessage, Nothing))
                ' A non-empty LastMessage is shown to the user, and Exit Try leaves the outer Try,
                ' so the method skips the cdksg test and returns the value at the end.
                If App.StringComparer.CompareString(StringConverter2.AsString(AppSettings.LastMessage), "", ManifestKeyHolder.GetInt(186456) <> 0) <> 0 Then
                    Dim res As DialogResult = MessageBox.Show(AppSettings.LastMessage, ManifestDataHolder.GetString2(5520), CType(ManifestKeyHolder.GetInt(186460), MessageBoxButtons), CType(ManifestKeyHolder.GetInt(186464), MessageBoxIcon))
                    Exit Try
                End If
                ' With no server message, the result depends only on whether cdksg equals a
                ' configured value.
                If cdksg = ManifestKeyHolder.GetInt(186468) Then
                    Return ManifestKeyHolder.GetInt(186472) <> 0
                End If
                Return ManifestKeyHolder.GetInt(186476) <> 0
            End If
            ' Reached only when the connection check fails; a pending server message is logged and
            ' shown, and then ends the method.
            If App.StringComparer.CompareString(AppSettings.LastMessage, "", ManifestKeyHolder.GetInt(186480) <> 0) <> 0 Then
                SessionState.ShowError(ManifestDataHolder.GetString2(322531) & AppSettings.LastMessage)
                Dim res As DialogResult = MessageBox.Show(AppSettings.LastMessage, ManifestDataHolder.GetString2(5520), CType(ManifestKeyHolder.GetInt(186484), MessageBoxButtons), CType(ManifestKeyHolder.GetInt(186488), MessageBoxIcon))
                Return ManifestKeyHolder.GetInt(186492) <> 0
            End If
            ' The diagnostic logging of dtp has its own Try, so a missing column or bad value only
            ' logs and does not change the outcome below.
            Try
                If dtp.Rows.Count > ManifestKeyHolder.GetInt(186496) Then
                    SessionState.ShowError(ManifestDataHolder.GetString2(322584) & DoubleFormatter.ToText(NumberConverter.Format(SessionState.Clean(dtp.Rows(ManifestKeyHolder.GetInt(186500))(ManifestDataHolder.GetString2(19943))))))
                End If
                SessionState.ShowError(ManifestDataHolder.GetString2(322625) & IndexFormatter.ToText(dtp.Select(ManifestDataHolder.GetString2(322666)).Length))
            Catch ex As Exception
                SessionState.ShowError(ManifestDataHolder.GetString2(322683) & ex.Message)
            End Try

            ' The offline answer is decided by how many dtp rows match the same filter that was
            ' just logged.
            If dtp.Select(ManifestDataHolder.GetString2(322666)).Length > ManifestKeyHolder.GetInt(186504) Then
                Return ManifestKeyHolder.GetInt(186508) <> 0
            End If
            Return ManifestKeyHolder.GetInt(186512) <> 0
        Catch ex As Exception
            SessionState.ShowError(ManifestDataHolder.GetString2(322734) & ex.Message)
        End Try
        ' Reached after an exception in the outer Try, or after Exit Try from the server-message
        ' branch.
        Return ManifestKeyHolder.GetInt(186516) <> 0
    End Function

    ''' <summary>
    ''' Opens the XML generation window that matches the current settings. Demo mode and pending
    ''' server issues stop it early. After that, the branches are tried in order and the first match
    ''' wins, so reordering them changes which window a given setting opens.
    ''' </summary>
    Public Sub GenerateToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GenerateToolStripMenuItem.Click
        If RemoteClass.XBRL.IsDemo Then
            Dim Messageval As MsgBoxResult = MsgBox(ManifestDataHolder.GetString2(322795), CType(ManifestKeyHolder.GetInt(186520), MsgBoxStyle))
            Exit Sub
        End If
        Dim arrl As ArrayList = New ArrayList()
        Dim index1 As Integer = arrl.Add(ManifestDataHolder.GetString2(273383))
        Dim index2 As Integer = arrl.Add(ManifestDataHolder.GetString2(273396))
        Dim index3 As Integer = arrl.Add(ManifestDataHolder.GetString2(273409))
        Dim index4 As Integer = arrl.Add(ManifestDataHolder.GetString2(273422))
        Dim index5 As Integer = arrl.Add(ManifestDataHolder.GetString2(273435))
        Dim index6 As Integer = arrl.Add(ManifestDataHolder.GetString2(273448))
        Dim index7 As Integer = arrl.Add(ManifestDataHolder.GetString2(273461))
        Dim index8 As Integer = arrl.Add(ManifestDataHolder.GetString2(273474))
        Dim index9 As Integer = arrl.Add(ManifestDataHolder.GetString2(273487))
        Dim index10 As Integer = arrl.Add(ManifestDataHolder.GetString2(273500))
        Dim index11 As Integer = arrl.Add(ManifestDataHolder.GetString2(273513))
        ' This connection uses ReportFileName and InputFile, unlike the per-user value used by
        ' IsIndasApplicable and LoadDataSets.
        _remoteServer.InitialiseConn(AppSettings.ReportSubtitle, AppSettings.ReportFileName & AppSettings.InputFile, AppPaths2.GetServerPath(), ManifestKeyHolder.GetInt(186524))

        ' The pending-issues dialog appears only when the server reports pending issues and
        ' flg_Gen, read as 1 or 0, equals a configured value. And does not short-circuit, so
        ' PendingIssueExists runs on every click.
        If _remoteServer.PendingIssueExists(AppSettings.ReportSubtitle, AppSettings.LastMessage) And If(flg_Gen, 1, 0) = ManifestKeyHolder.GetInt(186528) Then
            Dim ff As New frm_PendingIssuesAll()
            ff.StartPosition = CType(ManifestKeyHolder.GetInt(186532), FormStartPosition)
            ff.WebCaptionForm1.CaptionLabel.Text = ManifestDataHolder.GetString2(322858)
            Dim ds As DialogResult = ff.ShowDialog()
            Exit Sub
        End If

        ' flg_Gen is set after the pending-issue check, so that check always sees the value left
        ' by an earlier click.
        flg_Gen = ManifestKeyHolder.GetInt(186536) <> 0

        ' An exact string match on DefaultDateFormat is tested before the numeric thresholds, and
        ' a match ends the click there.
        If App.StringComparer.CompareString(AppSettings.DefaultDateFormat, ManifestDataHolder.GetString2(42025), ManifestKeyHolder.GetInt(186540) <> 0) = 0 Then
            If FormRegistry.GenerateXml2011Form Is Nothing Then
                FormRegistry.GenerateXml2011Form = New frm_GenerateXml2011()
                MdiParentSetter.SetParent(FormRegistry.GenerateXml2011Form, FormRegistry.MainForm)
                FormRegistry.GenerateXml2011Form.Show()
                Exit Sub
            End If
            ' A stored form that has since been closed is replaced by a new instance rather than
            ' reused.
            If FormOpenChecker.IsClosed(FormRegistry.GenerateXml2011Form) Then
                FormRegistry.GenerateXml2011Form = New frm_GenerateXml2011()
                MdiParentSetter.SetParent(FormRegistry.GenerateXml2011Form, FormRegistry.MainForm)
                FormRegistry.GenerateXml2011Form.Show()
                Exit Sub
            End If
            ' An existing open window is activated rather than recreated.
            Dim ShowVar As Boolean = ControlFocuser.Activate(FormRegistry.GenerateXml2011Form)
            Exit Sub
        End If

        ' The negated threshold test on the numeric DefaultDateFormat is turned into 1 or 0 and
        ' compared with a configured value, and Encoding must match a configured text. Both sides
        ' are always evaluated because And does not short-circuit.
        If If(Not (NumberConverter.Format(AppSettings.DefaultDateFormat) >= ManifestKeyHolder.GetConstant(186544)), 1, 0) = ManifestKeyHolder.GetInt(186552) And App.StringComparer.CompareString(AppSettings.Encoding, ManifestDataHolder.GetString2(21567), ManifestKeyHolder.GetInt(186556) <> 0) = ManifestKeyHolder.GetInt(186560) Then
            ' With ShowBorders on, any existing instance is closed first, with errors ignored; the
            ' checks below then decide whether a new instance is created.
            If AppSettings.ShowBorders Then
                Try
                    If FormRegistry.GenerateXml2017Form IsNot Nothing Then
                        Try
                            FormRegistry.GenerateXml2017Form.Close()
                        Catch ex As Exception
                        End Try
                    End If
                Catch ex As Exception
                End Try
            End If

            If FormRegistry.GenerateXml2017Form Is Nothing Then
                FormRegistry.GenerateXml2017Form = New frm_GenerateXml2017()
                MdiParentSetter.SetParent(FormRegistry.GenerateXml2017Form, FormRegistry.MainForm)
                FormRegistry.GenerateXml2017Form.Show()
                Exit Sub
            End If
            If FormOpenChecker.IsClosed(FormRegistry.GenerateXml2017Form) Then
                FormRegistry.GenerateXml2017Form = New frm_GenerateXml2017()
                MdiParentSetter.SetParent(FormRegistry.GenerateXml2017Form, FormRegistry.MainForm)
                FormRegistry.GenerateXml2017Form.Show()
                Exit Sub
            End If
            ' An existing open window is shown, and its WindowState is set to two configured
            ' values in turn; the second one is what remains.
            FormRegistry.GenerateXml2017Form.Show()
            FormRegistry.GenerateXml2017Form.WindowState = CType(ManifestKeyHolder.GetInt(186564), FormWindowState)
            FormRegistry.GenerateXml2017Form.WindowState = CType(ManifestKeyHolder.GetInt(186568), FormWindowState)
            Exit Sub
        End If

        ' Same pattern as the branch above with a different Encoding text and threshold, opening
        ' frm_GenerateXmlNewCi.
        If If(Not (NumberConverter.Format(AppSettings.DefaultDateFormat) >= ManifestKeyHolder.GetConstant(186572)), 1, 0) = ManifestKeyHolder.GetInt(186580) And App.StringComparer.CompareString(AppSettings.Encoding, ManifestDataHolder.GetString2(21578), ManifestKeyHolder.GetInt(186584) <> 0) = ManifestKeyHolder.GetInt(186588) Then
            If AppSettings.ShowBorders Then
                Try
                    If FormRegistry.GenerateXmlNewCiForm IsNot Nothing Then
                        Try
                            FormRegistry.GenerateXmlNewCiForm.Close()
                        Catch ex As Exception
                        End Try
                    End If
                Catch ex As Exception
                End Try
            End If

            If FormRegistry.GenerateXmlNewCiForm Is Nothing Then
                FormRegistry.GenerateXmlNewCiForm = New frm_GenerateXmlNewCi()
                MdiParentSetter.SetParent(FormRegistry.GenerateXmlNewCiForm, FormRegistry.MainForm)
                FormRegistry.GenerateXmlNewCiForm.Show()
                Exit Sub
            End If
            If FormOpenChecker.IsClosed(FormRegistry.GenerateXmlNewCiForm) Then
                FormRegistry.GenerateXmlNewCiForm = New frm_GenerateXmlNewCi()
                MdiParentSetter.SetParent(FormRegistry.GenerateXmlNewCiForm, FormRegistry.MainForm)
                FormRegistry.GenerateXmlNewCiForm.Show()
                Exit Sub
            End If
            FormRegistry.GenerateXmlNewCiForm.Show()
            FormRegistry.GenerateXmlNewCiForm.WindowState = CType(ManifestKeyHolder.GetInt(186592), FormWindowState)
            FormRegistry.GenerateXmlNewCiForm.WindowState = CType(ManifestKeyHolder.GetInt(186596), FormWindowState)
            Exit Sub
        End If

        ' Reached only when neither Encoding branch matched; a DefaultDateFormat value at or above
        ' this threshold opens frm_GenerateXml2015.
        If NumberConverter.Format(AppSettings.DefaultDateFormat) >= ManifestKeyHolder.GetConstant(186600) Then
            If AppSettings.ShowBorders Then
                Try
                    If FormRegistry.GenerateXml2015Form IsNot Nothing Then
                        Try
                            FormRegistry.GenerateXml2015Form.Close()
                        Catch ex As Exception
                        End Try
                    End If
                Catch ex As Exception
                End Try
            End If

            If FormRegistry.GenerateXml2015Form Is Nothing Then
                FormRegistry.GenerateXml2015Form = New frm_GenerateXml2015()
                MdiParentSetter.SetParent(FormRegistry.GenerateXml2015Form, FormRegistry.MainForm)
                FormRegistry.GenerateXml2015Form.Show()
                Exit Sub
            End If
            If FormOpenChecker.IsClosed(FormRegistry.GenerateXml2015Form) Then
                FormRegistry.GenerateXml2015Form = New frm_GenerateXml2015()
                MdiParentSetter.SetParent(FormRegistry.GenerateXml2015Form, FormRegistry.MainForm)
                FormRegistry.GenerateXml2015Form.Show()
                Exit Sub
            End If
            FormRegistry.GenerateXml2015Form.Show()
            FormRegistry.GenerateXml2015Form.WindowState = CType(ManifestKeyHolder.GetInt(186608), FormWindowState)
            FormRegistry.GenerateXml2015Form.WindowState = CType(ManifestKeyHolder.GetInt(186612), FormWindowState)
            Exit Sub
        End If

        ' Last branch: it opens frm_GenerateXml2012_14 without the ShowBorders close or the
        ' WindowState reset. If this test also fails, the click does nothing further.
        If NumberConverter.Format(AppSettings.DefaultDateFormat) >= ManifestKeyHolder.GetConstant(186616) Then
            If FormRegistry.GenerateXml2012To14Form Is Nothing Then
                FormRegistry.GenerateXml2012To14Form = New frm_GenerateXml2012_14()
                MdiParentSetter.SetParent(FormRegistry.GenerateXml2012To14Form, FormRegistry.MainForm)
                FormRegistry.GenerateXml2012To14Form.Show()
                Exit Sub
            End If
            If FormOpenChecker.IsClosed(FormRegistry.GenerateXml2012To14Form) Then
                FormRegistry.GenerateXml2012To14Form = New frm_GenerateXml2012_14()
                MdiParentSetter.SetParent(FormRegistry.GenerateXml2012To14Form, FormRegistry.MainForm)
                FormRegistry.GenerateXml2012To14Form.Show()
                Exit Sub
            End If
            FormRegistry.GenerateXml2012To14Form.Show()
        End If
    End Sub
#End Region

    ''' <summary>
    ''' While the tag-notes form is open, recomputes three AppSettings values from the width of its
    ''' splitter. Each value is a configured factor times (width minus a configured offset), rounded
    ''' by CInt. For example, a factor of 0.5, a width of 820 and an offset of 20 give 0.5 × 800 =
    ''' 400.
    ''' </summary>
    Private Sub AdjustSplitterLayout(ByVal sender As Object, ByVal e As System.EventArgs)
        If FormRegistry.TagNotesForm IsNot Nothing Then
            If Not FormOpenChecker.IsClosed(FormRegistry.TagNotesForm) Then
                AppSettings.FontWeight = ManifestKeyHolder.GetInt(186624)
                AppSettings.FontSize = CInt(ManifestKeyHolder.GetConstant(186628) * (FormRegistry.TagNotesForm.SplitContainer1.Width - ManifestKeyHolder.GetInt(186636)))
                AppSettings.LineSpacing = CInt(ManifestKeyHolder.GetConstant(186640) * (FormRegistry.TagNotesForm.SplitContainer1.Width - ManifestKeyHolder.GetInt(186648)))
            End If
        End If
    End Sub

    ''' <summary>
    ''' Toggles the bubble bar, dock panel and gradient panel according to MDI child use. When no
    ''' child is active but one is still visible, nothing changes. Only when no child is visible are
    ''' the first set of configured visibilities applied.
    ''' </summary>
    Public Sub frm_Main_MdiChildActivate(sender As Object, e As EventArgs) Handles MyBase.MdiChildActivate
        If Me.ActiveMdiChild Is Nothing Then
            For Each cf As Form In Me.MdiChildren
                If cf.Visible Then
                    Exit Sub
                End If
            Next
            VBubbleBar1.Visible = ManifestKeyHolder.GetInt(186660) <> 0
            DockPanel1.Visible = ManifestKeyHolder.GetInt(186664) <> 0
            WebGradientPanel1.Visible = ManifestKeyHolder.GetInt(186668) <> 0
            Exit Sub
        End If
        ' A child is active, so the three panels take the second set of configured visibilities.
        DockPanel1.Visible = ManifestKeyHolder.GetInt(186672) <> 0
        VBubbleBar1.Visible = ManifestKeyHolder.GetInt(186676) <> 0
        WebGradientPanel1.Visible = ManifestKeyHolder.GetInt(186680) <> 0
    End Sub

    Private Sub HandleNoOpEventA(ByVal sender As Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub HandleNoOpEventB(ByVal sender As Object, ByVal e As System.EventArgs)

    End Sub

    ''' <summary>
    ''' Same computation as AdjustSplitterLayout, but with its own configured factors and offsets,
    ''' so the two can give different results for the same width.
    ''' </summary>
    Private Sub ApplySplitterLayout(ByVal sender As Object, ByVal e As System.EventArgs)
        If FormRegistry.TagNotesForm IsNot Nothing Then
            If Not FormOpenChecker.IsClosed(FormRegistry.TagNotesForm) Then
                AppSettings.FontWeight = ManifestKeyHolder.GetInt(186684)
                AppSettings.FontSize = CInt(ManifestKeyHolder.GetConstant(186688) * (FormRegistry.TagNotesForm.SplitContainer1.Width - ManifestKeyHolder.GetInt(186696)))
                AppSettings.LineSpacing = CInt(ManifestKeyHolder.GetConstant(186700) * (FormRegistry.TagNotesForm.SplitContainer1.Width - ManifestKeyHolder.GetInt(186708)))
            End If
        End If
    End Sub

    ''' <summary>
    ''' Sets the visibility of Tuples entries. The FooterText test does not depend on the item, so
    ''' when it matches, every entry gets the same visibility. Otherwise, only entries whose tag
    ''' matches one of three keys change, and the rest keep their current state.
    ''' </summary>
    Public Sub RefreshTuplesMenu()
        Try
            For Each item As ToolStripItem In Tuples.DropDownItems
                If App.StringComparer.CompareString(TextNormalizer.Normalize(StringConverter2.AsString(AppSettings.FooterText)), TextNormalizer.NormalizeKey(ManifestDataHolder.GetString2(107292)), ManifestKeyHolder.GetInt(186712) <> 0) = 0 Then
                    item.Visible = ManifestKeyHolder.GetInt(186716) <> 0
                ElseIf App.StringComparer.CompareString(TextNormalizer.Normalize(ControlTagReader.ReadTag(item)), TextNormalizer.NormalizeKey(ManifestDataHolder.GetString2(322909)), ManifestKeyHolder.GetInt(186720) <> 0) = ManifestKeyHolder.GetInt(186724) Or
                    App.StringComparer.CompareString(TextNormalizer.Normalize(ControlTagReader.ReadTag(item)), TextNormalizer.NormalizeKey(ManifestDataHolder.GetString2(323047)), ManifestKeyHolder.GetInt(186728) <> 0) = ManifestKeyHolder.GetInt(186732) Or
                    App.StringComparer.CompareString(TextNormalizer.Normalize(ControlTagReader.ReadTag(item)), TextNormalizer.NormalizeKey(ManifestDataHolder.GetString2(323094)), ManifestKeyHolder.GetInt(186736) <> 0) = ManifestKeyHolder.GetInt(186740) Then
                    item.Visible = ManifestKeyHolder.GetInt(186744) <> 0
                End If
            Next

            ' The two fixed menu items follow the same FooterText test, with their own configured
            ' values for each case.
            If App.StringComparer.CompareString(TextNormalizer.Normalize(StringConverter2.AsString(AppSettings.FooterText)), TextNormalizer.NormalizeKey(ManifestDataHolder.GetString2(107292)), ManifestKeyHolder.GetInt(186748) <> 0) = 0 Then
                DetailsOfDirectorsToolStripMenuItem.Visible = ManifestKeyHolder.GetInt(186752) <> 0
                DetailsPrincipalProductsAndServicesToolStripMenuItem.Visible = ManifestKeyHolder.GetInt(186756) <> 0
            Else
                DetailsOfDirectorsToolStripMenuItem.Visible = ManifestKeyHolder.GetInt(186760) <> 0
                DetailsPrincipalProductsAndServicesToolStripMenuItem.Visible = ManifestKeyHolder.GetInt(186764) <> 0
            End If

        Catch ex As Exception
            ' A failure is shown in a message box rather than passed to the caller.
            Dim diff As DialogResult = System.Windows.Forms.MessageBox.Show(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Rebuilds the Tuples drop-down from a ReportDataSet table. Rows matching one of five keys are
    ''' skipped. A row with child rows becomes a submenu. A row whose key contains one of three
    ''' texts adds a single shared header, once. Every other row becomes a plain item.
    ''' </summary>
    Private Sub BuildTuplesMenu()
        Dim headerAdded As Boolean = ManifestKeyHolder.GetInt(186768) <> 0
        Tuples.DropDownItems.Clear()
        Dim haveChildren As Boolean = ManifestKeyHolder.GetInt(186772) <> 0
        Dim spareMenu As ToolStripMenuItem = New ToolStripMenuItem()
        Dim count As Integer
        Dim i As Integer = ManifestKeyHolder.GetInt(186776)
        Dim NewMenu As ToolStripMenuItem = Nothing
        Try
            Dim position As Integer = ManifestKeyHolder.GetInt(186780)
            ' count walks the rows with a configured start, end offset and step; VB evaluates
            ' these bounds once, when the loop starts.
            For count = ManifestKeyHolder.GetInt(186792) To ReportDataSet.Tables(ManifestKeyHolder.GetInt(186784)).Rows.Count - ManifestKeyHolder.GetInt(186788) Step ManifestKeyHolder.GetInt(186948)
                ' All five comparisons test the same normalized column value, and a row that
                ' matches any of them is skipped entirely.
                If Not (App.StringComparer.CompareString(TextNormalizer.Normalize(KeyConverter.ToKey(ReportDataSet.Tables(ManifestKeyHolder.GetInt(186796)).Rows(count)(ManifestDataHolder.GetString2(25774)))), ManifestDataHolder.GetString2(323141), ManifestKeyHolder.GetInt(186800) <> 0) = ManifestKeyHolder.GetInt(186804) Or
                    App.StringComparer.CompareString(TextNormalizer.Normalize(KeyConverter.ToKey(ReportDataSet.Tables(ManifestKeyHolder.GetInt(186808)).Rows(count)(ManifestDataHolder.GetString2(25774)))), ManifestDataHolder.GetString2(323208), ManifestKeyHolder.GetInt(186812) <> 0) = ManifestKeyHolder.GetInt(186816) Or
                    App.StringComparer.CompareString(TextNormalizer.Normalize(KeyConverter.ToKey(ReportDataSet.Tables(ManifestKeyHolder.GetInt(186820)).Rows(count)(ManifestDataHolder.GetString2(25774)))), ManifestDataHolder.GetString2(323269), ManifestKeyHolder.GetInt(186824) <> 0) = ManifestKeyHolder.GetInt(186828) Or
                    App.StringComparer.CompareString(TextNormalizer.Normalize(KeyConverter.ToKey(ReportDataSet.Tables(ManifestKeyHolder.GetInt(186832)).Rows(count)(ManifestDataHolder.GetString2(25774)))), ManifestDataHolder.GetString2(323306), ManifestKeyHolder.GetInt(186836) <> 0) = ManifestKeyHolder.GetInt(186840) Or
                    App.StringComparer.CompareString(TextNormalizer.Normalize(KeyConverter.ToKey(ReportDataSet.Tables(ManifestKeyHolder.GetInt(186844)).Rows(count)(ManifestDataHolder.GetString2(25774)))), ManifestDataHolder.GetString2(323355), ManifestKeyHolder.GetInt(186848) <> 0) = ManifestKeyHolder.GetInt(186852)) Then

                    ' Child rows are found with a filter made of a fixed prefix and this row's id
                    ' value. With no child rows, the inner loop never runs and haveChildren keeps
                    ' the value from its last reset.
                    Dim rows As System.Data.DataRow() = ReportDataSet.Tables(ManifestKeyHolder.GetInt(186856)).Select(StringConverter.ToText(ManifestDataHolder.GetString2(323430) & ReportDataSet.Tables(ManifestKeyHolder.GetInt(186860)).Rows(count)(ManifestDataHolder.GetString2(75992))))
                    For Each dr As System.Data.DataRow In rows
                        ' A submenu is started only when i is zero. Its first entry is the parent
                        ' row itself, wired to OpenTupleItem like the children.
                        If i = 0 Then
                            NewMenu = New ToolStripMenuItem()
                            ItemTagSetter.Apply(NewMenu, StringConverter.ToText(ReportDataSet.Tables(ManifestKeyHolder.GetInt(186868)).Rows(count)(ManifestDataHolder.GetString2(45964))))
                            ItemNameSetter.Apply(NewMenu, StringConverter.ToText(ReportDataSet.Tables(ManifestKeyHolder.GetInt(186872)).Rows(count)(ManifestDataHolder.GetString2(75992))))
                            Dim firstItem As ToolStripItem = NewMenu.DropDownItems.Add(StringConverter.ToText(ReportDataSet.Tables(ManifestKeyHolder.GetInt(186876)).Rows(count)(ManifestDataHolder.GetString2(45964))), Nothing, AddressOf OpenTupleItem)
                            ItemNameSetter.Apply(NewMenu.DropDownItems(i), StringConverter.ToText(ReportDataSet.Tables(ManifestKeyHolder.GetInt(186880)).Rows(count)(ManifestDataHolder.GetString2(75992))))
                        End If
                        ' i is advanced before each child is added and is then the index passed to
                        ' ItemNameSetter, so it has to match the entry just added. It is reset
                        ' after the submenu is attached.
                        i = i + ManifestKeyHolder.GetInt(186884)
                        Dim newTouple As ToolStripItem = NewMenu.DropDownItems.Add(StringConverter.ToText(dr(ManifestDataHolder.GetString2(45964))), Nothing, AddressOf OpenTupleItem)
                        ItemNameSetter.Apply(NewMenu.DropDownItems(i), StringConverter.ToText(dr(ManifestDataHolder.GetString2(75992))))
                        ' Marks that this row produced a submenu, so it is attached below instead
                        ' of being treated as a plain item.
                        haveChildren = ManifestKeyHolder.GetInt(186888) <> 0
                    Next
                    ' position is advanced before the Add, which keeps it equal to the index the
                    ' next header or plain item will take.
                    If haveChildren Then
                        position = position + ManifestKeyHolder.GetInt(186896)
                        Dim addedIndex As Integer = Tuples.DropDownItems.Add(NewMenu)
                        i = ManifestKeyHolder.GetInt(186900)
                        haveChildren = ManifestKeyHolder.GetInt(186904) <> 0
                    ElseIf StringMatcher.Contains(KeyConverter.ToKey(ReportDataSet.Tables(ManifestKeyHolder.GetInt(186908)).Rows(count)(ManifestDataHolder.GetString2(25774))), ManifestDataHolder.GetString2(323449)) Or
                        StringMatcher.Contains(KeyConverter.ToKey(ReportDataSet.Tables(ManifestKeyHolder.GetInt(186912)).Rows(count)(ManifestDataHolder.GetString2(25774))), ManifestDataHolder.GetString2(323522)) Or
                        StringMatcher.Contains(KeyConverter.ToKey(ReportDataSet.Tables(ManifestKeyHolder.GetInt(186916)).Rows(count)(ManifestDataHolder.GetString2(25774))), ManifestDataHolder.GetString2(323597)) Then
                        ' headerAdded keeps the header to a single entry however many rows contain
                        ' the three texts; such rows add nothing else.
                        If Not headerAdded Then
                            Dim headerItem As ToolStripItem = Tuples.DropDownItems.Add(ManifestDataHolder.GetString2(322909))
                            ItemNameSetter.Apply(Tuples.DropDownItems(position), ManifestDataHolder.GetString2(323668))
                            position = position + ManifestKeyHolder.GetInt(186920)
                            headerAdded = ManifestKeyHolder.GetInt(186924) <> 0
                        End If
                    Else
                        ' Plain items get StrConv-converted text and no click handler, so their
                        ' clicks reach OnTuplesMenuItemClicked. ItemNameSetter names the entry at
                        ' position, so every Add to Tuples must advance position, or later names
                        ' land on the wrong entries.
                        Dim menuItem As ToolStripItem = Tuples.DropDownItems.Add(StrConv(StringConverter.ToText(ReportDataSet.Tables(ManifestKeyHolder.GetInt(186928)).Rows(count)(ManifestDataHolder.GetString2(45964))), CType(ManifestKeyHolder.GetInt(186932), VbStrConv), ManifestKeyHolder.GetInt(186936)))
                        ItemNameSetter.Apply(Tuples.DropDownItems(position), StringConverter.ToText(ReportDataSet.Tables(ManifestKeyHolder.GetInt(186940)).Rows(count)(ManifestDataHolder.GetString2(75992))))
                        position = position + ManifestKeyHolder.GetInt(186944)
                    End If
                End If
            Next
        Catch ex As Exception
        End Try

        ' Runs even when the loop threw, so a partly built menu still gets its visibility rules.
        RefreshTuplesMenu()
    End Sub

    Private Sub HandleNoOpEventC(ByVal sender As Object, ByVal e As System.EventArgs)

    End Sub

    ''' <summary>
    ''' Opens a fill form for a submenu entry. Items whose key equals a configured constant are
    ''' ignored. Otherwise the key is looked up in a ReportDataSet table with a fixed filter prefix,
    ''' and a column of the matching row becomes the text passed to the form.
    ''' </summary>
    Private Sub OpenTupleItem(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            Dim Item As ToolStripItem = CType(sender, ToolStripItem)
            Dim Menu As String = ""
            If NumberConverter.Format(ItemKeyReader.GetKey(Item)) <> ManifestKeyHolder.GetConstant(186952) Then
                If ReportDataSet.Tables(ManifestKeyHolder.GetInt(186960)).Select(ManifestDataHolder.GetString2(230623) & DoubleFormatter.ToText(NumberConverter.Format(ItemKeyReader.GetKey(Item)))).Length > ManifestKeyHolder.GetInt(186964) Then
                    Menu = StringConverter.ToText(ReportDataSet.Tables(ManifestKeyHolder.GetInt(186968)).Select(ManifestDataHolder.GetString2(230623) & DoubleFormatter.ToText(NumberConverter.Format(ItemKeyReader.GetKey(Item))))(ManifestKeyHolder.GetInt(186972))(ManifestDataHolder.GetString2(25774)))
                Else
                    Menu = StringConverter.ToText(ReportDataSet.Tables(ManifestKeyHolder.GetInt(186976)).Select(ManifestDataHolder.GetString2(230623) & DoubleFormatter.ToText(NumberConverter.Format(ItemKeyReader.GetKey(Item))))(ManifestKeyHolder.GetInt(186980))(ManifestDataHolder.GetString2(25774)))
                End If

                ' A new form is created on every click and replaces the FormRegistry reference,
                ' while fill forms opened earlier stay open.
                FormRegistry.FillTupleForm = New frm_FillTouple()
                FormRegistry.FillTupleForm.SetFormFromID(Menu, NumberConverter.Format(ItemKeyReader.GetKey(Item)))
                MdiParentSetter.SetParent(FormRegistry.FillTupleForm, Me)
                FormRegistry.FillTupleForm.Show()
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Handles clicks on the direct entries of Tuples. A key equal to a configured constant opens a
    ''' new director form. Any other key is looked up as in OpenTupleItem and opens a new fill form.
    ''' Any exception is swallowed, so no form opens.
    ''' </summary>
    Private Sub OnTuplesMenuItemClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles Tuples.DropDownItemClicked
        Try
            If NumberConverter.Format(ItemKeyReader.GetKey(e.ClickedItem)) = ManifestKeyHolder.GetConstant(186984) Then
                FormRegistry.DirectorTupleForm = New frm_DirectorTuple()
                MdiParentSetter.SetParent(FormRegistry.DirectorTupleForm, Me)
                FormRegistry.DirectorTupleForm.Show()
            Else
                Dim Menu As String = StringConverter.ToText(ReportDataSet.Tables(ManifestKeyHolder.GetInt(186992)).Select(ManifestDataHolder.GetString2(230623) & DoubleFormatter.ToText(NumberConverter.Format(ItemKeyReader.GetKey(e.ClickedItem))))(ManifestKeyHolder.GetInt(186996))(ManifestDataHolder.GetString2(25774)))
                FormRegistry.FillTupleForm = New frm_FillTouple()
                FormRegistry.FillTupleForm.SetFormFromID(Menu, NumberConverter.Format(ItemKeyReader.GetKey(e.ClickedItem)))
                MdiParentSetter.SetParent(FormRegistry.FillTupleForm, Me)
                FormRegistry.FillTupleForm.Show()
            End If
        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Fills ReportDataSet with two server queries, each under its own table name, on a connection
    ''' built as in IsIndasApplicable. If a call throws, the error is ignored, and ReportDataSet may
    ''' hold only the first result or none when BuildTuplesMenu reads it.
    ''' </summary>
    Private Sub LoadDataSets()
        _remoteServer.InitialiseConn(AppSettings.ReportSubtitle, AppSettings.ReportFileName & AppSettings.UserName & ManifestDataHolder.GetString2(45517), AppPaths2.GetServerPath(), ManifestKeyHolder.GetInt(187000))

        ' A new DataSet replaces the old one, so tables from an earlier load never mix with the
        ' new results.
        ReportDataSet = New DataSet()

        Try
            _remoteServer.GetDataSet(AppSettings.ReportSubtitle, ManifestDataHolder.GetString2(323683), AppSettings.LastMessage, ReportDataSet, ManifestDataHolder.GetString2(323945))
            _remoteServer.GetDataSet(AppSettings.ReportSubtitle, ManifestDataHolder.GetString2(323978), AppSettings.LastMessage, ReportDataSet, ManifestDataHolder.GetString2(324234))
        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Opens or activates the single note form. Each new instance gets a fresh NoteState.Entries
    ''' table, so entries from a closed note form are dropped, while activating an open form keeps
    ''' them.
    ''' </summary>
    Private Sub OpenNoteForm(ByVal sender As Object, ByVal e As System.EventArgs)
        If FormRegistry.NoteForm Is Nothing Then
            FormRegistry.NoteForm = New frm_Note()
            NoteState.Entries = New Hashtable()
            MdiParentSetter.SetParent(FormRegistry.NoteForm, FormRegistry.MainForm)
            FormRegistry.NoteForm.Show()
            Exit Sub
        End If
        If FormOpenChecker.IsClosed(FormRegistry.NoteForm) Then
            FormRegistry.NoteForm = New frm_Note()
            NoteState.Entries = New Hashtable()
            MdiParentSetter.SetParent(FormRegistry.NoteForm, FormRegistry.MainForm)
            FormRegistry.NoteForm.Show()
            Exit Sub
        End If
        Dim ShowVar As Boolean = ControlFocuser.Activate(FormRegistry.NoteForm)
    End Sub

    ''' <summary>
    ''' Opens the delete/restore window modally when there is no stored instance or it is closed;
    ''' ShowDialog blocks until that window closes. Otherwise the existing instance is activated.
    ''' </summary>
    Public Sub DeleteRestoreCompanyToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles DeleteRestoreCompanyToolStripMenuItem.Click
        If FormRegistry.DeleteCompanyForm Is Nothing Then
            FormRegistry.DeleteCompanyForm = New Frm_DelCompany()
            Dim res As DialogResult = FormRegistry.DeleteCompanyForm.ShowDialog()
            Exit Sub
        End If
        If FormOpenChecker.IsClosed(FormRegistry.DeleteCompanyForm) Then
            FormRegistry.DeleteCompanyForm = New Frm_DelCompany()
            Dim res As DialogResult = FormRegistry.DeleteCompanyForm.ShowDialog()
            Exit Sub
        End If
        Dim ShowVar As Boolean = ControlFocuser.Activate(FormRegistry.DeleteCompanyForm)
    End Sub

End Class
