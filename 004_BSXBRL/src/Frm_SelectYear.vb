''' <summary>
''' Lets the user pick a working year from cmb_Year and hands that choice to a new login form.
''' FirstLoad preselects the year from a BsxbrlYear.txt file next to the executable when it exists.
''' Otherwise it uses App.AppSettings.DefaultDateFormat, passing years other than 2017, 2016 or
''' blank to SendOption, which maps "2017" down to "2002" onto indexes 0 to 15, so the combo list is
''' in descending year order. On OK, btn_Ok_Click clears export, import and draft data, stores the
''' selected item as DatabaseName and hands the selection to the login form. BindFields copies the
''' first row of the remote Setting table into App.AppSettings, and CheckYear tests years 2011 to
''' 2016 against the XBRL activation flags.
''' </summary>
Public Class Frm_SelectYear
    Dim INI_DEMO As Boolean = CBool(0)
    Dim FirstTime As Boolean = CBool(0)
    Dim INI_RemoteServer As New RemoteClass.RemoteServer

    Public Sub SendOption()
        Me.FormCaption1.CaptionLabel.Text = "Frm_SelectYear.Form"

        ' A blank or whitespace-only setting counts as 2017, giving index 0. A value that matches
        ' none of the listed years leaves the current selection unchanged.
        If App.AppSettings.DefaultDateFormat = "2017" Or Trim(App.AppSettings.DefaultDateFormat) = "" Then
            Me.cmb_Year.SelectedIndex = 0
        ElseIf App.AppSettings.DefaultDateFormat = "2016" Then
            Me.cmb_Year.SelectedIndex = 1
        ElseIf App.AppSettings.DefaultDateFormat = "2015" Then
            Me.cmb_Year.SelectedIndex = 2
        ElseIf App.AppSettings.DefaultDateFormat = "2014" Then
            Me.cmb_Year.SelectedIndex = 3
        ElseIf App.AppSettings.DefaultDateFormat = "2013" Then
            Me.cmb_Year.SelectedIndex = 4
        ElseIf App.AppSettings.DefaultDateFormat = "2012" Then
            Me.cmb_Year.SelectedIndex = 5
        ElseIf App.AppSettings.DefaultDateFormat = "2011" Then
            Me.cmb_Year.SelectedIndex = 6
        ElseIf App.AppSettings.DefaultDateFormat = "2010" Then
            Me.cmb_Year.SelectedIndex = 7
        ElseIf App.AppSettings.DefaultDateFormat = "2009" Then
            Me.cmb_Year.SelectedIndex = 8
        ElseIf App.AppSettings.DefaultDateFormat = "2008" Then
            Me.cmb_Year.SelectedIndex = 9
        ElseIf App.AppSettings.DefaultDateFormat = "2007" Then
            Me.cmb_Year.SelectedIndex = 10
        ElseIf App.AppSettings.DefaultDateFormat = "2006" Then
            Me.cmb_Year.SelectedIndex = 11
        ElseIf App.AppSettings.DefaultDateFormat = "2005" Then
            Me.cmb_Year.SelectedIndex = 12
        ElseIf App.AppSettings.DefaultDateFormat = "2004" Then
            Me.cmb_Year.SelectedIndex = 13
        ElseIf App.AppSettings.DefaultDateFormat = "2003" Then
            Me.cmb_Year.SelectedIndex = 14
        ElseIf App.AppSettings.DefaultDateFormat = "2002" Then
            Me.cmb_Year.SelectedIndex = 15
        End If
        Me.StartPosition = FormStartPosition.CenterParent
    End Sub

    Private Sub BindFields()
        Dim ds As System.Data.DataTable
        Dim ls_Data() As Byte
        Dim li_Temp As Integer

        ' The connection is opened under the report file name joined to the user name, and
        ' CloseConnections runs before the query. The table comes back as compressed bytes that
        ' DecompressDataTable turns into a DataTable.
        INI_RemoteServer.InitialiseConn(App.AppSettings.ReportSubtitle, App.AppSettings.ReportFileName & App.AppSettings.UserName & "", Application.StartupPath, 0)
        INI_RemoteServer.CloseConnections(App.AppSettings.ReportSubtitle)
        ls_Data = INI_RemoteServer.GetDataTableNew(App.AppSettings.ReportSubtitle, "SELECT * FROM Setting", App.AppSettings.LastMessage)

        li_Temp = 0
        ds = WebControlCS.DataSetCodec.DecompressDataTable(ls_Data, li_Temp)

        ' Every column is read from row 0 only. A missing row or column, or a Nothing table,
        ' throws inside its own Try and is swallowed, so that setting keeps its earlier value
        ' while the others still load. Val parses only the leading number, so "12px" gives 12 and
        ' text with no leading digits gives 0.
        Try
            App.AppSettings.ItemCount = CInt(Val(App.SessionState.Clean(ds.Rows(0)("LcPerName").ToString)))
        Catch ex As Exception
        End Try
        Try
            App.AppSettings.WindowX = CInt(Val(App.SessionState.Clean(ds.Rows(0)("LcPerTitle").ToString)))
        Catch ex As Exception
        End Try
        Try
            App.AppSettings.WindowY = CInt(Val(App.SessionState.Clean(ds.Rows(0)("LcComName").ToString)))
        Catch ex As Exception
        End Try
        Try
            App.AppSettings.WindowWidth = CInt(Val(App.SessionState.Clean(ds.Rows(0)("LcComTitle").ToString)))
        Catch ex As Exception
        End Try
        Try
            App.AppSettings.WindowHeight = CInt(Val(App.SessionState.Clean(ds.Rows(0)("NumDecimal").ToString)))
        Catch ex As Exception
        End Try
        Try
            App.AppSettings.ScrollOffsetX = CInt(Val(App.SessionState.Clean(ds.Rows(0)("NumDecimalWidth").ToString)))
        Catch ex As Exception
        End Try
        Try
            App.AppSettings.HeaderText = App.SessionState.Clean(ds.Rows(0)("NumSeparatorWidth").ToString)
        Catch ex As Exception
        End Try
        Try
            App.AppSettings.FooterText = App.SessionState.Clean(ds.Rows(0)("NumZeroWidth").ToString)
        Catch ex As Exception
        End Try
        Try
            App.AppSettings.SearchText = App.SessionState.Clean(ds.Rows(0)("CheckNumber").ToString)
        Catch ex As Exception
        End Try
        Try
            ' Val(...).ToString stores the numeric text in normalised form, so " 03" is stored as
            ' "3".
            App.AppSettings.SortColumn = Val(App.SessionState.Clean(ds.Rows(0)("CheckFlag").ToString)).ToString
        Catch ex As Exception
        End Try
        Try
            App.AppSettings.GroupColumn = App.SessionState.Clean(ds.Rows(0)("GapCapital").ToString)
        Catch ex As Exception
        End Try
        Try
            App.AppSettings.StatusText = Val(App.SessionState.Clean(ds.Rows(0)("YearFormat").ToString)).ToString
        Catch ex As Exception
        End Try
        Try
            App.AppSettings.ErrorText = Val(App.SessionState.Clean(ds.Rows(0)("NumNegative").ToString)).ToString
        Catch ex As Exception
        End Try
        Try
            ' The value goes through a string and back to Integer. CInt of "2.5" uses banker's
            ' rounding, giving 2.
            App.AppSettings.RefreshInterval = CInt(Val(App.SessionState.Clean(ds.Rows(0)("RefreshInterval").ToString)).ToString)
        Catch ex As Exception
        End Try

    End Sub

    Public Sub FirstLoad()
        FirstTime = CBool(1)
        Me.FormCaption1.CaptionLabel.Text = "Frm_SelectYear.Form"


        ' The saved file takes priority over the setting, and only its first line is used. An
        ' empty file makes ReadLine return Nothing, which leaves the selection as it was.
        If IO.File.Exists(Application.StartupPath & "\BsxbrlYear.txt") Then
            Try
                Dim sr1 As System.IO.StreamReader = IO.File.OpenText(Application.StartupPath & "\BsxbrlYear.txt")

                'Read the saved year from the text file
                Dim REC As String = ""
                REC = sr1.ReadLine

                sr1.Close()
                sr1.Dispose()
                If REC Is Nothing Then
                Else
                    cmb_Year.Text = REC
                End If
            Catch EX As Exception
                ' Any error while reading the file falls back to the newest year at index 0.
                Me.cmb_Year.SelectedIndex = 0

            End Try
        ElseIf App.AppSettings.DefaultDateFormat = "2017" Or Trim(App.AppSettings.DefaultDateFormat) = "" Then
            Me.cmb_Year.SelectedIndex = 0
        ElseIf App.AppSettings.DefaultDateFormat = "2016" Then
            Me.cmb_Year.SelectedIndex = 1
        Else
            ' Any other year goes through SendOption's full mapping, which also sets the caption
            ' again.
            SendOption()
        End If

        Me.StartPosition = FormStartPosition.CenterParent
    End Sub

    Private Sub btn_Close_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Close.Click
        ' IsEnabled is set before the form closes, so it is already True by the time the close
        ' completes.
        App.AppSettings.IsEnabled = CBool(1)
        Me.Close()
    End Sub
    ''' <summary>
    ''' Years 2011 and 2012 need their own activation flag or the all-years flag. Years 2013 to 2016
    ''' need MaxYearAllowed_New to be at least that year, and demo mode allows all of 2011 to 2016.
    ''' Any other year returns False. For example, with MaxYearAllowed_New = 2014, both 2013 and
    ''' 2014 pass but 2015 fails.
    ''' </summary>
    Private Function CheckYear(ByVal val As Integer) As Boolean
        If val = 2011 Then
            Return If(XBRL.Is2011Activated = True Or XBRL.IsActivatedForAllYears = True Or XBRL.IsDemo, True, False)
        ElseIf val = 2012 Then
            Return If(XBRL.Is2012Activated = True Or XBRL.IsActivatedForAllYears = True Or XBRL.IsDemo, True, False)
        ElseIf val = 2013 Then
            ' In VB, >= is evaluated before =, so the comparison result is what gets tested
            ' against True.
            Return If(XBRL.MaxYearAllowed_New >= 2013 = True Or XBRL.IsDemo, True, False)
        ElseIf val = 2014 Then
            Return If(XBRL.MaxYearAllowed_New >= 2014 = True Or XBRL.IsDemo, True, False)
        ElseIf val = 2015 Then
            Return If(XBRL.MaxYearAllowed_New >= 2015 = True Or XBRL.IsDemo, True, False)
        ElseIf val = 2016 Then
            Return If(XBRL.MaxYearAllowed_New >= 2016 = True Or XBRL.IsDemo, True, False)
        Else
            Return False
        End If
    End Function
    Private Sub btn_Ok_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Ok.Click
        Dim Result As MsgBoxResult
        Try
            ' SelectedIndex is -1 when nothing is chosen, and in that case a warning box is shown
            ' instead of going on to login.
            If cmb_Year.SelectedIndex >= 0 Then
                ' Each press of OK replaces the registry's login form with a new instance.
                App.FormRegistry.LoginForm = New login

                ' These are cleared before DatabaseName changes, so the newly chosen year starts
                ' with no export, import or draft data.
                App.AppSettings.ExportData = Nothing
                App.AppSettings.ImportData = Nothing
                App.AppSettings.DraftData = Nothing
                App.AppNaming.SetAppName()
                App.AppSettings.DatabaseName = CStr(cmb_Year.SelectedItem)
                ' The login form's OK handler is called directly with null sender and args, and it
                ' also receives the selected index and item as extra arguments.
                Call App.FormRegistry.LoginForm.btn_Ok_Click(Nothing, Nothing, cmb_Year.SelectedIndex, cmb_Year.SelectedItem)
            Else
                Result = MsgBox("2555 ปีนี้ไม่ถูกต้อง", MsgBoxStyle.Exclamation, Nothing)
            End If
        Catch ex As Exception
            ' Any exception from the steps above is reported with an "error3-" prefix followed by
            ' the full exception text.
            App.SessionState.ShowError("error3-" & ex.ToString)
        End Try
    End Sub

    Private Sub Frm_SelectYear_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Me.Dispose(True)
    End Sub

    Private Sub Frm_SelectYear_Load(sender As Object, e As EventArgs) Handles Me.Load

    End Sub
End Class
