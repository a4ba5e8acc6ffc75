Imports System.IO
Imports App

''' <summary>
''' A form for managing footer documents, which are kept as HTML in the t_footer table and edited in
''' the embedded document control wrd. On load it reads t_footer and t_footer_subnodes from the
''' remote server into dtsFoot, adds a company-details table from a local Access file, and then
''' fills two lists: lst_Dir for draggable field tokens and lst_footers for saved footers. Save
''' turns the open document into HTML through a temporary file and a hidden WebBrowser, then inserts
''' or updates a row. The caption of btn_Save ("Save" or "Update") acts as the mode flag, and
''' intcdnm holds the ft_id being updated; clicking a footer sets both, and a successful save resets
''' them.
''' </summary>
Public Class frm_FooterMaster
    '****************************************
    Dim objRemote As New RemoteClass.RemoteServer
    ''' <summary>
    ''' Holds t_footer, t_footer_subnodes and t_template_master in that order; valid reads
    ''' Tables(0), so t_footer must always be added first.
    ''' </summary>
    Dim dtsFoot As DataSet
    ''' <summary>
    ''' The ft_id of the footer last clicked in lst_footers; used only in Update mode and 0 until a
    ''' footer is clicked.
    ''' </summary>
    Dim intcdnm As Integer = 0

    Private Sub frm_FooterMaster_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            ' Points objRemote at the main report database before the two remote queries.
            objRemote.InitialiseConn(AppSettings.ReportSubtitle, AppSettings.ReportFileName & AppSettings.InputFile, Application.StartupPath, enmSearchNameOrCode.NAME)
            Dim bytesData() As Byte = objRemote.GetDataTableNew(AppSettings.ReportSubtitle, "select * from t_footer", AppSettings.LastMessage)
            Dim dt As DataTable
            Dim dtsubnode As DataTable
            Dim intpos As Integer = 0
            ' intpos is passed as a read offset, which is why it is reset to 0 before the second
            ' decode.
            dt = WebControlCS.DataSetCodec.DecompressDataTable(bytesData, intpos)
            dt.TableName = "t_footer"
            dtsFoot = New DataSet
            dtsFoot.Tables.Add(dt)
            Dim bytesSubnodes() As Byte = objRemote.GetDataTableNew(AppSettings.ReportSubtitle, "select * from t_footer_subnodes", AppSettings.LastMessage)
            intpos = 0
            dtsubnode = WebControlCS.DataSetCodec.DecompressDataTable(bytesSubnodes, intpos)
            dtsubnode.TableName = "t_footer_subnodes"
            dtsFoot.Tables.Add(dtsubnode)
            ' Order matters: footer_dirfill adds to the dtsFoot just built, and templatenames
            ' reads the t_template_master table it adds. If that table is missing, templatenames
            ' throws and the empty Catch ends loading before the footer list and editor are
            ' filled.
            footer_dirfill()
            templatenames()
            htmnotefill()
            footer_fill()
        Catch ex As Exception
        End Try
    End Sub

    Private Sub footer_fill()
        Try
            wrd.ActivationPolicy = DSOFramer.dsoActivationPolicy.dsoKeepUIActiveOnAppDeactive
            ' Any open document is closed before reopening, so the editor always starts from
            ' Footer.doc.
            wrd.Close()
            ' On first use an empty Footer.doc is created so that Open has a file to load.
            If Not IO.File.Exists(Application.StartupPath & "\XBRL\Footer.doc") Then
                IO.File.WriteAllText(Application.StartupPath & "\XBRL\Footer.doc", "")
            End If
            wrd.Open(Application.StartupPath & "\XBRL\Footer.doc")
        Catch ex As Exception
            MessageBox.Show("Some errors are occured " & ex.Message)
        End Try
        ' Leaves an empty name box ready for a new footer.
        txt_TempName.Text = ""
        txt_TempName.Focus()
    End Sub

    Private Sub btn_Close_Click(sender As Object, e As EventArgs) Handles btn_Close.Click
        ' The document is closed before the form closes.
        wrd.Close()
        Me.Close()
    End Sub

    Private Sub footer_dirfill()
        Dim strFoot As String = "Footers.mdb"
        Dim strFoot_Config As String = Application.StartupPath & "\XBRL\" & strFoot
        Dim strConnstr As String = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & strFoot_Config
        Try
            Dim cmd As OleDbCommand = New OleDbCommand
            Dim ds As DataSet = New DataSet
            ' Filters company rows by the value of AppSettings.SessionTimeout, concatenated into
            ' the SQL.
            cmd.CommandText = "Select * From t_footer where cm_id=" & AppSettings.SessionTimeout & " "
            objRemote.InitialiseConn(AppSettings.ReportSubtitle, strConnstr, Application.StartupPath, enmSearchNameOrCode.NAME)
            objRemote.GetDataSet(AppSettings.ReportSubtitle, cmd.CommandText, AppSettings.LastMessage, ds, "t_template_master")
            ' Copy is needed because the filled table already belongs to ds, and a DataTable can
            ' sit in only one DataSet.
            dtsFoot.Tables.Add(ds.Tables(0).Copy())
            objRemote.InitialiseConn(AppSettings.ReportSubtitle, AppSettings.ReportFileName & AppSettings.InputFile, Application.StartupPath, enmSearchNameOrCode.NAME)
        Catch ex As Exception
        End Try
    End Sub

    Private Sub templatenames()
        lst_Dir.Items.Clear()
        Dim itmnode As ListViewItem
        Dim drtemplate() As DataRow
        '*********************Sub nodes ************
        For Each drpartlist As DataRow In dtsFoot.Tables("t_footer_subnodes").Rows
            ' The visible text joins subnode and name, while subitem 1 holds fsn_node, the token
            ' that lst_Dir_MouseDown drags.
            itmnode = New ListViewItem(SessionState.Clean(drpartlist("fsn_subnodes")) & " " & SessionState.Clean(drpartlist("fsn_name")))
            Dim sbitmnodename As ListViewItem.ListViewSubItem = itmnode.SubItems.Add(SessionState.Clean(drpartlist("fsn_node")))
            Dim lstecp As ListViewItem = lst_Dir.Items.Add(itmnode)
        Next
        '**************case***
        itmnode = New ListViewItem("Case")
        ' The fixed Case and Node entries use the same word for display and token.
        Dim sbitmcse As ListViewItem.ListViewSubItem = itmnode.SubItems.Add("Case")
        Dim lstname As ListViewItem = lst_Dir.Items.Add(itmnode)
        '*************************Node***************
        itmnode = New ListViewItem("Node")
        Dim sbitmnode As ListViewItem.ListViewSubItem = itmnode.SubItems.Add("Node")
        Dim lstnode As ListViewItem = lst_Dir.Items.Add(itmnode)
        '*********************Template fields ************
        drtemplate = dtsFoot.Tables("t_template_master").Select("")
        If drtemplate.Length > 0 Then
            Dim drtemp As DataRow = drtemplate(0)
            itmnode = New ListViewItem(SessionState.Clean(drtemp("cm_name")))
            ' Subitem 1 is the token label, so dragging this row yields "CompanyName=".
            Dim sbitmname As ListViewItem.ListViewSubItem = itmnode.SubItems.Add("CompanyName")
            Dim lstcmpname As ListViewItem = lst_Dir.Items.Add(itmnode)
            itmnode = New ListViewItem(SessionState.Clean(drtemp("cm_address")))
            Dim sbitmaddress As ListViewItem.ListViewSubItem = itmnode.SubItems.Add("Address")
            Dim lstaddress As ListViewItem = lst_Dir.Items.Add(itmnode)
            itmnode = New ListViewItem(SessionState.Clean(drtemp("cm_city")))
            Dim sbitmcity As ListViewItem.ListViewSubItem = itmnode.SubItems.Add("City")
            Dim lstcity As ListViewItem = lst_Dir.Items.Add(itmnode)
            itmnode = New ListViewItem(SessionState.Clean(drtemp("cm_signatory")))
            Dim sbitmsignatory As ListViewItem.ListViewSubItem = itmnode.SubItems.Add("Signatory")
            Dim lstsignatory As ListViewItem = lst_Dir.Items.Add(itmnode)
        End If
    End Sub

    Private Sub htmnotefill()
        lst_footers.Items.Clear()
        For Each drstatelist As DataRow In dtsFoot.Tables("t_footer").Rows
            ' Column 0 holds ft_id as text, which the click and delete handlers parse with CInt;
            ' column 1 holds ft_name.
            Dim itmstate As New ListViewItem(SessionState.Clean(drstatelist("ft_id")))
            Dim sbitmstate As ListViewItem.ListViewSubItem
            sbitmstate = itmstate.SubItems.Add(SessionState.Clean(drstatelist("ft_name")))
            itmstate.Tag = drstatelist("ft_data")
            Dim lststnotes As ListViewItem = lst_footers.Items.Add(itmstate)
        Next
    End Sub

    'Save Action
    Private Function valid() As Boolean
        ' "&nbsp;" is the placeholder written by txt_TempName_Leave, so it counts as an empty
        ' name.
        If Trim(txt_TempName.Text) = "" Or txt_TempName.Text = "&nbsp;" Then
            MessageBox.Show("Provide Footer Name and Try..")
            txt_TempName.Focus()
            Return False
        End If

        If btn_Save.Text = "Save" Then
            ' In Save mode, any existing row with the same name blocks the insert.
            If dtsFoot.Tables(0).Select("ft_name = '" & SessionState.ToStr(Trim(txt_TempName.Text)) & "'").Length > 0 Then
                MessageBox.Show("Footer Name : " & Trim(txt_TempName.Text) & " Already Exists, Try another name")
                txt_TempName.Focus()
                Return False
            End If
        End If
        If btn_Save.Text = "Update" Then
            ' In Update mode the footer's own row is excluded. Renaming footer 5 to its current
            ' name passes, because ft_id<>5 filters that row out.
            If dtsFoot.Tables(0).Select("ft_name = '" & SessionState.ToStr(Trim(txt_TempName.Text)) & "' and ft_id<>" & intcdnm.ToString()).Length > 0 Then
                MessageBox.Show("Footer Name : " & Trim(txt_TempName.Text) & " Already Exists, Try another name")
                txt_TempName.Focus()
                Return False
            End If
        End If
        Return True
    End Function

    Private Sub btn_Save_Click(sender As Object, e As EventArgs) Handles btn_Save.Click
        ' btn_Save.Text decides between insert and update.
        If valid() Then
            If btn_Save.Text = "Save" Then
                Dim doc As Word.Document = DirectCast(wrd.ActiveDocument, Word.Document)
                ' The Word document is written as HTML to Temp.html, which is then loaded into an
                ' off-screen WebBrowser to read its markup.
                doc.SaveAs(Application.StartupPath & "\XBRL\Temp.html", 10)

                Dim webBrowser1 As System.Windows.Forms.WebBrowser = New System.Windows.Forms.WebBrowser
                webBrowser1.Navigate(Application.StartupPath & "\XBRL\Temp.html")
                ' Navigate returns before loading finishes, so messages are pumped until the page
                ' reports Complete.
                Do
                    System.Windows.Forms.Application.DoEvents()
                Loop Until webBrowser1.ReadyState = System.Windows.Forms.WebBrowserReadyState.Complete

                ' Only the body element's outer HTML is stored; the head is dropped.
                Dim sHTML As String = webBrowser1.Document.Body.OuterHtml

                Dim cmd As OleDbCommand = New OleDbCommand
                ' OleDb binds "?" placeholders by position, so these four values must be added in
                ' the column order of the insert text.
                Dim pdata As OleDbParameter = cmd.Parameters.AddWithValue("ft_data", sHTML)
                Dim pflang As OleDbParameter = cmd.Parameters.AddWithValue("ft_flag", 0)
                Dim pftmcmp As OleDbParameter = cmd.Parameters.AddWithValue("cm_id", 0)
                Dim pft_tempname As OleDbParameter = cmd.Parameters.AddWithValue("ft_name", Trim(txt_TempName.Text))
                Dim strInsert As String
                strInsert = "Insert into t_footer (ft_data,ft_flag,cm_id,ft_name) values (?,?,?,?)"

                Dim objsaveid As Object
                objsaveid = objRemote.ExecuteNonQueryNew(AppSettings.ReportSubtitle, strInsert, AppSettings.LastMessage, SessionState.GetParametersInBytes(cmd))
                ' A failure is reported when the call returns 13 or leaves a message in
                ' LastMessage.
                If CDbl(objsaveid) = 13 Or Trim(AppSettings.LastMessage) <> "" Then
                    MessageBox.Show("Data saving error : " & AppSettings.LastMessage)
                End If
            Else
                Dim doc As Word.Document = DirectCast(wrd.ActiveDocument, Word.Document)
                doc.SaveAs(Application.StartupPath & "\XBRL\Temp.html", 10)

                Dim webBrowser1 As System.Windows.Forms.WebBrowser = New System.Windows.Forms.WebBrowser
                webBrowser1.Navigate(Application.StartupPath & "\XBRL\Temp.html")
                Do
                    System.Windows.Forms.Application.DoEvents()
                Loop Until webBrowser1.ReadyState = System.Windows.Forms.WebBrowserReadyState.Complete

                Dim sHTML As String = webBrowser1.Document.Body.OuterHtml

                Dim cmd As OleDbCommand = New OleDbCommand
                Dim pdata As OleDbParameter = cmd.Parameters.AddWithValue("ft_data", sHTML)
                ' Added as data then name, matching the order of "ft_data=? , ft_name=?".
                Dim pft_tempname As OleDbParameter = cmd.Parameters.AddWithValue("ft_name", Trim(txt_TempName.Text))

                Dim strUpdate As String
                ' The target row comes from intcdnm, which was set when the footer was clicked.
                strUpdate = "update t_footer set ft_data=? , ft_name=? where ft_id=" & intcdnm.ToString()

                Dim objsaveid As Object
                objsaveid = objRemote.ExecuteNonQueryNew(AppSettings.ReportSubtitle, strUpdate, AppSettings.LastMessage, SessionState.GetParametersInBytes(cmd))
                If CDbl(objsaveid) = 13 Or Trim(AppSettings.LastMessage) <> "" Then
                    MessageBox.Show("Data saving error : " & AppSettings.LastMessage)
                End If
            End If

            ' Reloads the tables so the list shows the change, returns to Save mode and reopens a
            ' blank editor.
            footer_load()
            btn_Save.Text = "Save"
            footer_fill()
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds dtsFoot the same way the Load handler does, but it does not refill lst_Dir or the
    ''' editor. It has no Try, so errors reach the caller.
    ''' </summary>
    Private Sub footer_load()
        Dim bytesData() As Byte = objRemote.GetDataTableNew(AppSettings.ReportSubtitle, "select * from t_footer", AppSettings.LastMessage)
        Dim dt As DataTable
        Dim dtsubnodes As DataTable
        Dim intpos As Integer = 0
        dt = WebControlCS.DataSetCodec.DecompressDataTable(bytesData, intpos)
        dt.TableName = "t_footer"
        dtsFoot = New DataSet
        dtsFoot.Tables.Add(dt)
        Dim bytesSubnodes() As Byte = objRemote.GetDataTableNew(AppSettings.ReportSubtitle, "select * from t_footer_subnodes", AppSettings.LastMessage)
        intpos = 0
        dtsubnodes = WebControlCS.DataSetCodec.DecompressDataTable(bytesSubnodes, intpos)
        dtsubnodes.TableName = "t_footer_subnodes"
        dtsFoot.Tables.Add(dtsubnodes)
        footer_dirfill()
        htmnotefill()
    End Sub

    Private Sub lst_Dir_MouseDown(sender As Object, e As MouseEventArgs) Handles lst_Dir.MouseDown
        If e.Button = MouseButtons.Left Then
            If lst_Dir.SelectedItems.Count Then
                ' Drags the token followed by "=", for example "City=" for the City row; a nonzero
                ' selection count counts as True.
                lst_Dir.DoDragDrop("" & lst_Dir.SelectedItems(0).SubItems(1).Text & "=", DragDropEffects.All)
            End If
        End If
    End Sub

    Private Sub txt_TempName_Enter(sender As Object, e As EventArgs) Handles txt_TempName.Enter
        ' Clears the placeholder when the box gains focus, so the user types into an empty field.
        If txt_TempName.Text = "&nbsp;" Then
            txt_TempName.Text = ""
            txt_TempName.ForeColor = Color.Black
        End If
    End Sub

    Private Sub txt_TempName_Leave(sender As Object, e As EventArgs) Handles txt_TempName.Leave
        ' A blank name becomes the gray "&nbsp;" placeholder, which valid rejects.
        If Trim(txt_TempName.Text) = "" Then
            txt_TempName.Text = "&nbsp;"
            txt_TempName.ForeColor = Color.Gray
        End If
    End Sub

    Private Sub lst_footers_KeyDown(sender As Object, e As KeyEventArgs) Handles lst_footers.KeyDown
        ' Acts only on key code 46 pressed together with Ctrl.
        If e.KeyCode = 46 And e.Control Then
            If lst_footers.SelectedItems.Count > 0 Then
                ' The id comes from column 0; CInt throws if that text is not numeric.
                Dim strcrndl As String = "delete from t_footer where ft_id=" & CInt(lst_footers.SelectedItems(0).SubItems(0).Text)
                Dim delres As Object
                delres = objRemote.ExecuteNonQueryNew(AppSettings.ReportSubtitle, strcrndl, AppSettings.LastMessage, Nothing)
                ' Any message from the server is shown and the list is not reloaded.
                If AppSettings.LastMessage <> "" Then
                    MessageBox.Show(AppSettings.LastMessage)
                    Exit Sub
                End If
                MessageBox.Show("Data Successfully Deleted..")
                footer_load()
            End If
        End If
    End Sub

    Private Sub lst_footers_MouseDown(sender As Object, e As MouseEventArgs) Handles lst_footers.MouseDown
        If lst_footers.SelectedItems.Count > 0 Then
            ' Switches to Update mode and records the selected ft_id for the update's where
            ' clause.
            btn_Save.Text = "Update"
            txt_TempName.Text = CStr(lst_footers.SelectedItems(0).SubItems(1).Text)
            intcdnm = CInt(lst_footers.SelectedItems(0).SubItems(0).Text)
            txt_TempName.ForeColor = Color.Black
            wrd.Close()
            Try
                ' Overwrites Temp.html with the selected id in angle brackets (id 7 gives "<7>")
                ' and opens that file in the editor. A failed write is ignored, and the editor
                ' still opens whatever Temp.html holds.
                Dim fs As StreamWriter = FileIO.FileSystem.OpenTextFileWriter(Application.StartupPath & "\XBRL\Temp.html", False)
                fs.Write("<" & lst_footers.SelectedItems(0).SubItems(0).Text & ">")
                fs.Flush()
                fs.Close()
            Catch ex As Exception
            End Try
            wrd.Close()
            wrd.Open(Application.StartupPath & "\XBRL\Temp.html")
        End If
    End Sub

    Private Sub SplitContainer3_SplitterMoved(sender As Object, e As SplitterEventArgs) Handles SplitContainer3.SplitterMoved
        Try
            ' Any splitter move snaps back to 109 pixels.
            If SplitContainer3.SplitterDistance <> 109 Then
                SplitContainer3.SplitterDistance = 109
            End If
        Catch ex As Exception
        End Try
    End Sub

    Private Sub SplitContainer2_SplitterMoved(sender As Object, e As SplitterEventArgs) Handles SplitContainer2.SplitterMoved
        Try
            ' Keeps the right panel 123 pixels wide; at a width of 800 the distance becomes 677.
            If SplitContainer2.Width - SplitContainer2.SplitterDistance <> 123 Then
                SplitContainer2.SplitterDistance = SplitContainer2.Width - 123
            End If
        Catch ex As Exception
        End Try
    End Sub

End Class
