' Fills two checkbox list views from stored procedures and acts on the rows the user checks. On
' load, lst_comp is filled from getdelcomp and lst_delcomp from getdelcomp_delc, and both buttons
' reload both lists afterwards, on success or on error. The delete button puts the first checked
' id of lst_comp into the shared LeftMargin and opens Frm_ConfirmPWD unless that id equals
' CompanyName2. The restore button runs delcomp once per checked row of lst_delcomp, passing each
' id through the shared RightMargin.
Imports App

Public Class Frm_DelCompany
    Dim strcon As String = ""
    ''' <summary>
    ''' One remote server object serves every method here; each method calls InitialiseConn on it
    ''' before its GetDataSet or ExecuteNonQueryNew call.
    ''' </summary>
    Dim remotecall As New RemoteClass.RemoteServer
    ''' <summary>
    ''' Re-entry guard for lst_comp_ItemCheck. It is True only while that handler is changing check
    ''' marks itself.
    ''' </summary>
    Dim blnLoad As Boolean

    Private Sub Frm_DelCompany_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        Me.Dispose(True)
    End Sub

    Private Sub Frm_DelCompany_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        getdelcomp()
        getdelcomp_list()
    End Sub

    ''' <summary>
    ''' Rebuilds lst_comp from the first table of the remote getdelcomp call. Each row becomes an
    ''' item whose text is a running number 0, 1, 2 and so on. Subitem 1 holds the company name and
    ''' subitem 2 holds the company id, which the buttons read back. An error shows a message box
    ''' and leaves the list cleared or partly filled.
    ''' </summary>
    Private Sub getdelcomp()
        Dim strprovider As String = gs_sql2oledbstr
        Dim cmd As OleDbCommand = New OleDbCommand
        Dim strCon As String = ConStrClass.ApplicationConStr(strprovider, gs_server)
        Dim _strCon As String = ConStrClass.ApplicationOdbcConStr(Constr.DBConStr.Access, strCon)
        Dim itm As ListViewItem
        Dim i As Integer
        Dim lstrow As Integer

        Try
            cmd.CommandText = "getdelcomp"
            cmd.CommandTimeout = 0
            cmd.CommandType = CommandType.StoredProcedure

            itm = New ListViewItem

            Dim lstitm As ListViewItem
            lstrow = 0
            Dim ds As New DataSet
            remotecall.InitialiseConn(AppSettings.Connection, _strCon, gs_server)
            remotecall.GetDataSet(AppSettings.Connection, "getdelcomp", ConnectionStatus, ds, "getdelcomp")
            lst_comp.Items.Clear()
            lst_comp.CheckBoxes = True
            ' If no table comes back, the list stays empty after the Clear above.
            If ds.Tables.Count > 0 Then
                For i = 0 To ds.Tables(0).Rows.Count - 1
                    lstitm = lst_comp.Items.Add(CStr(lstrow))
                    lstitm.SubItems.Add(ds.Tables(0).Rows(i).Item("c_comp_name"))
                    lstitm.SubItems.Add(ds.Tables(0).Rows(i).Item("c_comp_id"))
                    lstrow = lstrow + 1
                Next
            End If
        Catch ex As Exception
            Dim _MsgResult As MsgBoxResult
            _MsgResult = MsgBox(ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub
    ''' <summary>
    ''' Same steps as getdelcomp, but fills lst_delcomp from the getdelcomp_delc call. Its subitem 2
    ''' id feeds btn_restore_Click.
    ''' </summary>
    Private Sub getdelcomp_list()
        Dim strprovider As String = gs_sql2oledbstr
        Dim cmd As OleDbCommand = New OleDbCommand
        Dim strCon As String = ConStrClass.ApplicationConStr(strprovider, gs_server)
        Dim _strCon As String = ConStrClass.ApplicationOdbcConStr(Constr.DBConStr.Access, strCon)
        Dim itm As ListViewItem
        Dim i As Integer
        Dim lstrow As Integer

        Try
            cmd.CommandText = "getdelcomp_delc"
            cmd.CommandTimeout = 0
            cmd.CommandType = CommandType.StoredProcedure

            itm = New ListViewItem

            Dim lstitm As ListViewItem
            lstrow = 0
            Dim ds As New DataSet
            remotecall.InitialiseConn(AppSettings.Connection, _strCon, gs_server)
            remotecall.GetDataSet(AppSettings.Connection, "getdelcomp_delc", ConnectionStatus, ds, "getdelcomp_delc")
            lst_delcomp.Items.Clear()
            lst_delcomp.CheckBoxes = True
            If ds.Tables.Count > 0 Then
                For i = 0 To ds.Tables(0).Rows.Count - 1
                    lstitm = lst_delcomp.Items.Add(CStr(lstrow))
                    lstitm.SubItems.Add(ds.Tables(0).Rows(i).Item("c_comp_name"))
                    lstitm.SubItems.Add(ds.Tables(0).Rows(i).Item("c_comp_id"))
                    lstrow = lstrow + 1
                Next
            End If
        Catch ex As Exception
            Dim _MsgResult As MsgBoxResult
            _MsgResult = MsgBox(ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub
    Private Sub btnDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelete.Click
        Try
            ' Two guards, each of which exits before any change: the list is empty, or nothing in
            ' it is checked.
            If lst_comp.Items.Count > 0 Then
                If lst_comp.CheckedItems.Count < 1 Then
                    Dim _MsgResult As MsgBoxResult
                    _MsgResult = MsgBox("No Selected, Nothing will restore, pls select at least one company.", _
               MsgBoxStyle.Exclamation)
                    Exit Sub
                End If
            Else
                Dim _MsgResult As MsgBoxResult
                _MsgResult = MsgBox("There are no any societies.", _
                  MsgBoxStyle.Exclamation)
                Exit Sub
            End If

            ConfirmPasswordForm = New Frm_ConfirmPWD()
            ' Only the first checked item is read, and the ItemCheck handler keeps at most one
            ' checked. For example, a row whose subitem 2 is "12" sets LeftMargin to 12. A
            ' non-numeric id makes CInt throw, which is caught below.
            LeftMargin = CInt(lst_comp.CheckedItems(0).SubItems(2).Text)

            ' When the id equals CompanyName2, only a message is shown and the dialog is skipped.
            ' The lists are reloaded in both branches.
            If CompanyName2 = LeftMargin Then
                Dim _MsgResult As MsgBoxResult
                _MsgResult = MsgBox("no confirm code, can not restore this company", _
                   MsgBoxStyle.Exclamation)
            Else
                Dim _diaresult As DialogResult
                ' The dialog result is not examined, so the reload below runs whatever the user
                ' chose.
                _diaresult = ConfirmPasswordForm.ShowDialog
            End If
            getdelcomp()
            getdelcomp_list()

        Catch ex As Exception
            Dim _MsgResult As MsgBoxResult
            _MsgResult = MsgBox(ex.Message, MsgBoxStyle.Critical)
            getdelcomp()
            getdelcomp_list()
        End Try
    End Sub
    Private Sub btn_restore_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_restore.Click
        If lst_delcomp.Items.Count > 0 Then
            If lst_delcomp.CheckedItems.Count < 1 Then
                Dim _MsgResult As MsgBoxResult
                _MsgResult = MsgBox("No Selected, Nothing will delete, pls select at least one company.", _
           MsgBoxStyle.Exclamation)
                Exit Sub
            End If
        Else
            Dim _MsgResult As MsgBoxResult
            _MsgResult = MsgBox("There are no any societies. Pls restore or add a company first.", _
              MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        Try
            Dim _lvItem As ListViewItem

            ' Checked rows are handled in list order, with one remote call for each row.
            For Each _lvItem In lst_delcomp.CheckedItems

                ' RightMargin is overwritten on every pass, so after the loop it holds the id of
                ' the last checked row.
                RightMargin = CInt(_lvItem.SubItems(2).Text)

                strcon = gs_sql2oledbstr

                Dim strSelcon As String = ConStrClass.ApplicationConStr(strcon, gs_server)
                Dim _strCon As String = ConStrClass.ApplicationOdbcConStr(Constr.DBConStr.Access, strSelcon)

                Dim cmd As OleDbCommand = New OleDbCommand
                cmd.CommandText = "delcomp"
                cmd.CommandTimeout = 0
                cmd.CommandType = CommandType.StoredProcedure
                ' The id is the command's only parameter. The command is serialised with
                ' SessionState.SerializeParameters and sent together with its text to
                ' ExecuteNonQueryNew.
                Dim param_comp_id As OleDbParameter = cmd.Parameters.Add("@c_comp_id", CType(RightMargin, Integer))

                remotecall.InitialiseConn(AppSettings.Connection, _strCon, gs_server)
                ' A message appears only when the returned count is 0 or less and ConnectionStatus
                ' is non-empty. For example, a count of 1 shows nothing, and a count of 0 with an
                ' empty status also shows nothing.
                If Not (CInt(remotecall.ExecuteNonQueryNew(AppSettings.Connection, cmd.CommandText, ConnectionStatus, SessionState.SerializeParameters(cmd))) > 0 Or Nz(ConnectionStatus) = "") Then
                    Dim _diaresult As DialogResult
                    _diaresult = MessageBox.Show(ConnectionStatus)
                End If
            Next
            ' An exception inside the loop skips the remaining rows and this reload; the catch
            ' below shows the message and reloads the lists.
            getdelcomp()
            getdelcomp_list()

        Catch ex As Exception
            Dim _MsgResult As MsgBoxResult
            _MsgResult = MsgBox(ex.Message, MsgBoxStyle.Critical)
            getdelcomp()
            getdelcomp_list()
        End Try
    End Sub

    Private Sub btn_close_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_close.Click
        Me.Close()
    End Sub

    Private Sub lst_comp_ItemCheck(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ItemCheckEventArgs) Handles lst_comp.ItemCheck
        ' Setting Checked inside this handler raises ItemCheck again. blnLoad is True during that
        ' time, so the nested calls do nothing.
        If blnLoad = False Then
            Dim lvItem As ListViewItem
            blnLoad = True
            ' Clears every check and then checks the clicked row, so at most one row stays
            ' checked.
            For Each lvItem In lst_comp.Items
                lvItem.Checked = False
            Next
            lst_comp.Items(e.Index).Checked = True
            ' Forcing the new value to Checked means that clicking an already checked row cannot
            ' uncheck it.
            e.NewValue = CheckState.Checked
            blnLoad = False
        End If
    End Sub

    Private Sub Frm_DelCompany_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        ' Escape closes the form in the same way as the close button.
        If e.KeyCode = Keys.Escape Then
            Me.Close()
        End If

    End Sub
End Class
