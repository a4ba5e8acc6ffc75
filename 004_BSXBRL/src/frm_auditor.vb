' Looks up an auditor by license number through a page loaded in the embedded browser. Button1
' checks the number in TextBox1 and enables Timer1, and Timer1's tick runs the search. The search
' clicks a page control, fills the license field, presses the search button and copies one line of
' the result into TextBox2. Every wait on the browser pumps messages with Application.DoEvents on
' the UI thread until the page reports Complete. Button2 then passes the value in TextBox2 on to a
' second lookup.
Imports mshtml
Public Class frm_auditor
    ''' <summary>
    ''' Default number, replaced in Button1_Click whenever the text returned by getData is numeric.
    ''' </summary>
    Public global_membershipno As Double = 500172 'เลขใบอนุญาต
    Public mdl_wait As frm_wait
    ''' <summary>
    ''' Bound to fn_search. A Thread object can be started only once, so a second Start on this same
    ''' instance throws.
    ''' </summary>
    Dim th_sm_search As New Threading.Thread(AddressOf fn_search)
    Dim gStr_Membno = ""

    Dim elementCollection As System.Windows.Forms.HtmlElementCollection
    Dim element As HtmlElement

    Dim thob_pass As HTMLInputElement
    Dim thob_ok As HTMLButtonElement

    Dim obj_frm As frm_wait

    Private Sub frm_auditor_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Me.Dispose(True)
    End Sub
    ''' <summary>
    ''' If called before the form loads, the Load handler passes this number to
    ''' fn_load_license_auditor.
    ''' </summary>
    Public Sub SendOption(ByVal MembNo As String)
        gStr_Membno = MembNo
        TextBox1.Text = gStr_Membno
    End Sub

    Private Sub frm_auditor_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim wa As FormResizer.SetTheem
        wa = New FormResizer.SetTheem
        wa.ApplyTheme(Me, FormResizer.ThemeType.Blue)
        Me.FormCaption1.CaptionLabel.Text = "ค้นหาผู้สอบบัญชี"

        Dim ld_result As Integer

        ld_result = fn_load_license_auditor(TextBox1.Text, "")

    End Sub

    ''' <summary>
    ''' Running the search from a timer tick lets the click handler return first, so the search
    ''' starts from the message loop.
    ''' </summary>
    Private Sub StartSearchTimer()
        Timer1.Enabled = True
    End Sub

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        ' Disabled first so that each StartSearchTimer call gives exactly one search.
        Timer1.Enabled = False
        Dim bo As Boolean = Fnc_run_search_aduitor()
    End Sub
    ''' <summary>
    ''' Returns True whenever no exception occurs, ignoring the license check's result. Returns
    ''' False after showing a message and closing the wait form.
    ''' </summary>
    Private Function Fnc_run_search_aduitor() As Boolean
        Try
            mdl_wait = New frm_wait()

            frm_wait.BringToForeground(mdl_wait)
            fnc_clic_browser()

            '-----------เลขใบอนุญาต------
            Dim bol_sucess As Boolean = fnc_aditor_license()
            '-------------------------  

            closeModal(mdl_wait)
            Return True
        Catch ex As Exception
            Dim rst As MsgBoxResult = MsgBox("ปัญหาการค้นหาเลขที่ใบอนุญาต", vbExclamation, Nothing)
            closeModal(mdl_wait)
            Return False
        End Try
    End Function
    Private Sub fnc_clic_browser()
        Try
            ClassShowWebDocument.ClickHtmlButtonIdName(AxWebBrowser1, "NOCOV")
            ' Loops until the browser is not busy and its ReadyState is Complete, pumping messages
            ' meanwhile.
            Do While AxWebBrowser1.IsBusy = True Or AxWebBrowser1.ReadyState <> WebBrowserReadyState.Complete
                Application.DoEvents()
            Loop
        Catch ex As Exception
            Dim rst As MsgBoxResult = MsgBox(ClassFormCalculation.errString(ex), vbExclamation, Nothing)
            ClassBase.FormClose(Me)
        End Try
    End Sub

    Private Function fnc_aditor_license() As Boolean
        ' Passing False makes wait_form only wait for the load, so the 5000 ms sleep is skipped.
        wait_form(False, 5000)

        elementCollection = AxWebBrowser1.Document.GetElementsByTagName("INPUT")
        ' The license field is found by position as the 14th INPUT element, and the search button
        ' below as the third button. Any change to the page layout moves these indexes.
        element = elementCollection(13)
        element.SetAttribute("value", ClassFormCalculation.getData(TextBox1.Text))


        elementCollection = AxWebBrowser1.Document.GetElementsByTagName("button")
        element = elementCollection(2)
        Dim sasa = element.InvokeMember("click")


        '-------------------------------------
        Application.DoEvents()

        While AxWebBrowser1.IsBusy = True Or AxWebBrowser1.ReadyState <> WebBrowserReadyState.Complete
            Application.DoEvents()
        End While

        Dim doc_text As String = ClassFormCalculation.htmlString(AxWebBrowser1.Document.Body.InnerText)
        ' The body text is split on line feeds and index 4, the fifth line, is kept. With fewer
        ' lines the index throws, and the exception reaches the Catch in Fnc_run_search_aduitor.
        TextBox2.Text = ClassFormCalculation.getData(doc_text.Split(vbLf)(4))

        Try
            closeModal(mdl_wait)
        Catch ex As Exception
        End Try


        Dim loc As String = AxWebBrowser1.Document.Url.ToString
        ' True means the browser is not on the expected page after the search, which also shows a
        ' warning. False means the expected address is present.
        If InStr(loc, "https://provider1.dbd.go.th/Default.apx") = 0 Then
            'ถ้าเลขผิดจะไม่ไปที่ Default.apx
            Dim rst As MsgBoxResult = MsgBox("กรุณาตรวจสอบเลขที่ใบอนุญาต", vbInformation, Nothing)

            'ดำเนินการต่อไม่ออก
            Return True
        Else
            Return False
        End If


    End Function

    ''' <summary>
    ''' Waits for the page to finish loading, then sleeps val_int ms on the UI thread when
    ''' bol_detault is True. Exceptions are discarded.
    ''' </summary>
    Private Sub wait_form(Optional ByVal bol_detault As Boolean = True, Optional ByVal val_int As Integer = 500)
        Try
            'รอ
            Do While AxWebBrowser1.IsBusy = True Or AxWebBrowser1.ReadyState <> WebBrowserReadyState.Complete
                Application.DoEvents()
            Loop
            If bol_detault = True Then
                System.Threading.Thread.Sleep(val_int)
            End If

        Catch ex As Exception
        End Try
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        TextBox2.Text = ""

        If TextBox1.Text = "" Then
            Dim rst As MsgBoxResult = MsgBox("กรุณาตรวจสอบเลขที่ใบอนุญาต", vbExclamation, Nothing)
            Exit Sub
        Else
            If IsNumeric(ClassFormCalculation.getData(TextBox1.Text)) Then
                global_membershipno = CDbl(ClassFormCalculation.getData(TextBox1.Text))
            End If
        End If

        ' The wait form shown here closes right after the timer is enabled, before the tick runs.
        ' The search then opens its own wait form.
        If ClassFormCalculation.check_string_membno(ClassFormCalculation.getData(TextBox1.Text)) = 1 Then
            Dim lg_wait As frm_wait
            lg_wait = New frm_wait()

            frm_wait.BringToForeground(lg_wait)
            Application.DoEvents()


            StartSearchTimer()

            closeModal(lg_wait)
        End If
    End Sub

    Private Sub Timer2_Tick()

        th_sm_search.Start()
    End Sub
    Private Sub fn_search()
        ' On a failed ping this turns Timer2 off and shows a message. When the ping succeeds,
        ' nothing else happens.
        If connectionAvailable() = False Then


            Timer2.Enabled = False
            Dim rst As MsgBoxResult = MsgBox("กรุณาตรวจสอบการเชื่อมต่อ Internet" & vbCrLf & "และลองใหม่อีกครั้ง", vbExclamation, Nothing)
            Exit Sub


        End If
    End Sub
    Shared Function connectionAvailable() As Boolean
        connectionAvailable = False

        If My.Computer.Network.Ping("www.google.com") = False Then
            connectionAvailable = False
        Else
            connectionAvailable = True
        End If
    End Function


    ''' <summary>
    ''' Ends the whole application immediately with End.
    ''' </summary>
    Private Sub Timer2_Tick_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer2.Tick
        End
    End Sub


    Private Sub btn_ok_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Close.Click
        ClassBase.FormClose(Me)
    End Sub

    ''' <summary>
    ''' Acts only when TextBox2 holds a value found by a previous search.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        If ClassFormCalculation.getData(TextBox2.Text) <> "" Then
            ClassWebBrowser.getSearchAuditor(ClassFormCalculation.getData(TextBox2.Text))
        End If
    End Sub

End Class
