' Keeps the share capital records behind this form in step with a remote data store.
' SaveShareCapital inserts a row built from the form fields, SaveShareCapital2 overwrites the row
' whose Col_Id equals _pageCount, DeleteShareRecords sends four statements keyed by one record id,
' and SyncShareRecords sends numbered statements for each row of _shareDataSet2 in each year
' group. Every method calls _remoteServer.InitialiseConn with a different literal number before
' calling ExecuteNonQueryNew. A call succeeds only when ExecuteNonQueryNew returns 1 and
' AppSettings.ConnectionStatus is blank; otherwise that status text is shown. The insert and the
' update share _currentYearCode and _previousYearCode, which fill col_ord_id and prep_id.
Imports System.Data.SqlClient
Imports System.Data.OleDb
Imports WebControl
Imports RemoteClass
Imports System.Web.Script.Serialization
Imports WebControlCS.RadioButtonCS
Imports App
Partial Public Class Frm_Detailsofsharecapital
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Inserts one share capital record built from the form fields. Any exception ends the save
    ''' with its message shown and leaves the fields as typed.
    ''' </summary>
    Private Sub SaveShareCapital()
        Try
            ' Only the exact text "Previous Year" picks AppSettings.Original as the year code; any
            ' other text, including an empty combo, picks AppSettings.Current. CInt throws if the
            ' setting is not numeric, which lands in the Catch before anything is sent.
            If cmb_year.Text = "Previous Year" Then
                _currentYearCode = CInt(AppSettings.Original)
                Dim shareYear As Integer = CInt(AppSettings.Current)
            Else
                _currentYearCode = CInt(AppSettings.Current)

                Dim shareYear As Integer = CInt(AppSettings.Original)
            End If

            Dim DsSub As DataSet = New DataSet()
            ' strsql joins AppSettings.LogPath, the Select Max phrase and AppSettings.CompanyId
            ' into one string, and the insert below uses that whole string as the text after
            ' "insert into".
            Dim strsql As String = AppSettings.LogPath & "Select Max (Col_Id) From " & AppSettings.CompanyId & ""
            ' The two-argument If returns its first operand unless it is Nothing. A string
            ' concatenation is never Nothing, so stamping always holds the concatenated text that
            ' InitialiseConn receives through CStr.
            Dim stamping As Object = If("SELECT MAX(Col_Id) FROM " & strsql, "")
            Dim strinsertsql As String = ""
            ' The command is only a holder for parameters. It gets no connection and is never
            ' executed here; SessionState.GetParameterBytes turns its parameter list into bytes
            ' that travel with the SQL text.
            Dim cmdParams As OleDbCommand = New OleDbCommand()
            ' The 36 placeholders follow the column list one for one, and the AddWithValue calls
            ' below are added in the same order. Keep all three in step when adding or moving a
            ' column, because OleDb parameters bind by position.
            strinsertsql = "insert into " + strsql + " ([Auth_ShareType],Auth_Sharenum,Auth_Nom_Txt,Auth_Tot_Txt,Issued_Sharenum,Issued_Nom_Txt,Issued_Tot_Txt,Subscribed_Sharenum,Subscribed_nom_Txt,Subscribed_tot_Txt,Paidup_Sharenum,Paidup_nom_Txt,Paidup_tot_Txt,Unpaid_bydir_Txt,Unpaid_byother_txt,Forfietedshr_Txt,ForfietedreisShar_Txt,col_ord_id,share_res_Txt,Amnt_share_txt,descp_share_txt,agg_num_fullpaid_txt,agg_num_bonus_txt,agg_num_sharecall_txt,agg_num_orgpaid_txt,term_share_txt,right_pref_share_txt,details_pref_share_txt,subpaidup_Txt,Subpaidup_nom_Txt,Subpaidup_tot_Txt,Subnotpaidup_Txt,Subnotpaidup_nom_Txt,Subnotpaidup_tot_Txt,prep_id,Call_unpaid ) values (" + "@Auth_ShareType" + ",@Auth_Sharenum" + ",@Auth_Nom_Txt" + ",@Auth_Tot_Txt" + ",@Issued_Sharenum" + ",@Issued_Nom_Txt" + ",@Issued_Tot_Txt" + ",@Subscribed_Sharenum" + ",@Subscribed_nom_Txt" + ",@Subscribed_tot_Txt" + ",@Paidup_Sharenum" + ",@Paidup_nom_Txt" + ",@Paidup_tot_Txt" + ",@Unpaid_bydir_Txt" + ",@Unpaid_byother_txt" + ",@Forfietedshr_Txt" + ",@ForfietedreisShar_Txt" + ",@col_ord_id" + ",@share_res_Txt" + ",@Amnt_share_txt" + ",@descp_share_txt" + ",@agg_num_fullpaid_txt" + ",@agg_num_bonus_txt" + ",@agg_num_sharecall_txt" + ",@agg_num_orgpaid_txt" + ",@term_share_txt" + ",@right_pref_share_txt" + ",@details_pref_share_txt" + ",@subpaidup_Txt" + ",@Subpaidup_nom_Txt" + ",@Subpaidup_tot_Txt" + ",@Subnotpaidup_Txt" + ",@Subnotpaidup_nom_Txt" + ",@Subnotpaidup_tot_Txt" + ",@prep_id" + ",@Call_unpaid" + ")"

            ' Numeric fields go through Val, which reads only the leading number and yields a
            ' Double: blank or non-numeric text gives 0, "12abc" gives 12, and "1,000" gives 1
            ' because Val stops at the comma. Text fields such as this one are only trimmed.
            cmdParams.Parameters.AddWithValue("@Auth_ShareType", Trim(cmb_AuthShareType.Text))
            cmdParams.Parameters.AddWithValue("@Auth_Sharenum", Val(Trim(txt_AuthShareNum.Text)))
            cmdParams.Parameters.AddWithValue("@Auth_Nom_Txt", Val(Trim(txt_AuthNominalvalue.Text)))
            cmdParams.Parameters.AddWithValue("@Auth_Tot_Txt", Val(Trim(txt_AuthTotalvalue.Text)))
            cmdParams.Parameters.AddWithValue("@Issued_Sharenum", Val(Trim(txt_IssuedShareNum.Text)))
            cmdParams.Parameters.AddWithValue("@Issued_Nom_Txt", Val(Trim(txt_IssuedNominalvalue.Text)))
            cmdParams.Parameters.AddWithValue("@Issued_Tot_Txt", Val(Trim(txt_IssuedTotalvalue.Text)))
            cmdParams.Parameters.AddWithValue("@Subscribed_Sharenum", Val(Trim(txt_SubscribedShareNum.Text)))
            cmdParams.Parameters.AddWithValue("@Subscribed_nom_Txt", Val(Trim(txt_SubscribedNominalvalue.Text)))
            cmdParams.Parameters.AddWithValue("@Subscribed_tot_Txt", Val(Trim(txt_SubscribedTotalvalue.Text)))
            cmdParams.Parameters.AddWithValue("@Paidup_Sharenum", Val(Trim(txt_PaidupShareNum.Text)))
            ' Paidup_nom_Txt is always stored as 0, whatever the form holds.
            cmdParams.Parameters.AddWithValue("@Paidup_nom_Txt", 0)
            cmdParams.Parameters.AddWithValue("@Paidup_tot_Txt", Val(Trim(txt_PaidupTotalvalue.Text)))
            cmdParams.Parameters.AddWithValue("@Unpaid_bydir_Txt", Val(Trim(txt_unpaidbydirector.Text)))
            cmdParams.Parameters.AddWithValue("@Unpaid_byother_txt", Val(Trim(txt_unpaidbyother.Text)))
            cmdParams.Parameters.AddWithValue("@Forfietedshr_Txt", Val(Trim(txt_Forefeitedshare.Text)))
            cmdParams.Parameters.AddWithValue("@ForfietedreisShar_Txt", Val(Trim(txt_Forefeitedreissuedshare.Text)))
            ' col_ord_id receives the year code chosen at the start of this method, so a row
            ' belongs to one of the two year groups that SyncShareRecords filters on.
            cmdParams.Parameters.AddWithValue("@col_ord_id", _currentYearCode)
            cmdParams.Parameters.AddWithValue("@share_res_Txt", Val(Trim(txt_sharereserved.Text)))
            cmdParams.Parameters.AddWithValue("@Amnt_share_txt", Val(Trim(txt_amtofshare.Text)))
            cmdParams.Parameters.AddWithValue("@descp_share_txt", Trim(txt_despofshare.Text))
            cmdParams.Parameters.AddWithValue("@agg_num_fullpaid_txt", Val(Trim(txt_aggnumoffullypaid.Text)))
            cmdParams.Parameters.AddWithValue("@agg_num_bonus_txt", Val(Trim(txt_aggnumofbonusshare.Text)))
            cmdParams.Parameters.AddWithValue("@agg_num_sharecall_txt", Val(Trim(txt_aggrnumofsharebouhtup.Text)))
            cmdParams.Parameters.AddWithValue("@agg_num_orgpaid_txt", Val(Trim(txt_orgpaidup.Text)))
            cmdParams.Parameters.AddWithValue("@term_share_txt", Trim(txt_termsofsecurity.Text))
            cmdParams.Parameters.AddWithValue("@right_pref_share_txt", Trim(txt_rightprefandrestriction.Text))
            cmdParams.Parameters.AddWithValue("@details_pref_share_txt", Trim(txt_detailsofpref.Text))
            cmdParams.Parameters.AddWithValue("@subpaidup_Txt", Val(Trim(txt_subpaidupShareNum.Text)))
            cmdParams.Parameters.AddWithValue("@Subpaidup_nom_Txt", Val(Trim(txt_subpaidupnominal.Text)))
            cmdParams.Parameters.AddWithValue("@Subpaidup_tot_Txt", Val(Trim(txt_subpaiduptotal.Text)))
            cmdParams.Parameters.AddWithValue("@Subnotpaidup_Txt", Val(Trim(txt_subnotpaidupShareNum.Text)))
            cmdParams.Parameters.AddWithValue("@Subnotpaidup_nom_Txt", Val(Trim(txt_subnotpaidupnominal.Text)))
            cmdParams.Parameters.AddWithValue("@Subnotpaidup_tot_Txt", Val(Trim(txt_subnotpaiduptotal.Text)))
            ' _previousYearCode is not set anywhere in this file, so prep_id stores whatever value
            ' that field already holds.
            cmdParams.Parameters.AddWithValue("@prep_id", _previousYearCode)
            cmdParams.Parameters.AddWithValue("@Call_unpaid", Val(Trim(txt_CallsUnpaidbyofficer.Text)))


            ' The connection is initialised only after every parameter has been built. If reading
            ' a field throws an exception, nothing is contacted.
            _remoteServer.InitialiseConn(AppSettings.Connection, CStr(stamping), AppPaths2.GetConnectionType(), 733)
            ' VB's And evaluates both sides, and the status is read after the call. A return of 0
            ' or 2 counts as a failure even when the status is blank, and the message box then
            ' shows empty text.
            If _remoteServer.ExecuteNonQueryNew(AppSettings.Connection, strinsertsql, AppSettings.ConnectionStatus, SessionState.GetParameterBytes(cmdParams)) = 1 And Trim(AppSettings.ConnectionStatus) = "" Then
                ' The fields are cleared only on success, so after a failure the user can retry
                ' without retyping.
                ClearInputFields()
            Else
                MessageBox.Show(AppSettings.ConnectionStatus)

            End If

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub
    ''' <summary>
    ''' This method has no Try, so an exception from InitialiseConn, the row filters or
    ''' ExecuteNonQueryNew reaches the caller. It makes four passes over _shareDataSet2, each with
    ''' its own counter that starts at 1.
    ''' </summary>
    Private Sub SyncShareRecords()
        Dim strsql As String = AppSettings.LogPath & "Select Max (Col_Id) From " & AppSettings.CompanyId & ""
        Dim stamping As Object = If("SELECT MAX(Col_Id) FROM " & strsql, "")
        _remoteServer.InitialiseConn(AppSettings.Connection, CStr(stamping), AppPaths2.GetConnectionType(), 750)
        Dim get_sharecap_idFrom As Integer = 1
        Dim col_ord_idfrom As Integer = 1
        Dim get_sharecap_idto As Integer = 1
        Dim col_ord_idto As Integer = 1

        ' The filter is built by appending AppSettings.Original to "col_ord_id="; the empty sort
        ' keeps table order. If no row matches, the loop does nothing and the counter stays at 1.
        For Each Dr0 As DataRow In _shareDataSet2.Tables(0).Select("col_ord_id=" & AppSettings.Original, "")
            ' The statement text is the counter written directly before the row's Col_id. For
            ' example, counter 1 and Col_id 57 give "157", and the next successful row uses 2.
            Dim strupdate As String = "" & get_sharecap_idFrom & "" & Dr0("Col_id")
            If _remoteServer.ExecuteNonQueryNew(AppSettings.Connection, strupdate, AppSettings.ConnectionStatus, Nothing) = 1 And Trim(AppSettings.ConnectionStatus) = "" Then
                ' The counter advances only on success. If the row with Col_id 57 fails, the next
                ' row still gets counter 1, so numbering stays consecutive over successful rows
                ' only.
                get_sharecap_idFrom += 1
            Else
                MessageBox.Show(AppSettings.ConnectionStatus)
            End If
        Next
        ' This is the same pattern for rows whose col_ord_id equals AppSettings.Current, with a
        ' separate counter, so each year group is numbered from 1.
        For Each Dr1 As DataRow In _shareDataSet2.Tables(0).Select("col_ord_id=" & AppSettings.Current, "")
            Dim strupdate As String = "" & get_sharecap_idto & "" & Dr1("Col_id")
            If _remoteServer.ExecuteNonQueryNew(AppSettings.Connection, strupdate, AppSettings.ConnectionStatus, Nothing) = 1 And Trim(AppSettings.ConnectionStatus) = "" Then
                get_sharecap_idto += 1
            Else
                MessageBox.Show(AppSettings.ConnectionStatus)
            End If
        Next

        ' The third and fourth passes walk the same two row sets again with fresh counters. Each
        ' row therefore receives two statements, and its second number can differ from its first
        ' if earlier rows failed differently.
        For Each Dr0 As DataRow In _shareDataSet2.Tables(0).Select("col_ord_id=" & AppSettings.Original, "")
            Dim strinsert As String = "" & col_ord_idfrom & "" & Dr0("Col_id")
            If _remoteServer.ExecuteNonQueryNew(AppSettings.Connection, strinsert, AppSettings.ConnectionStatus, Nothing) = 1 And Trim(AppSettings.ConnectionStatus) = "" Then
                col_ord_idfrom += 1
            Else
                MessageBox.Show(AppSettings.ConnectionStatus)
            End If
        Next

        ' This is the final pass over the AppSettings.Current rows, counted with col_ord_idto.
        For Each Dr1 As DataRow In _shareDataSet2.Tables(0).Select("col_ord_id=" & AppSettings.Current, "")
            Dim strinsert As String = "" & col_ord_idto & "" & Dr1("Col_id")
            If _remoteServer.ExecuteNonQueryNew(AppSettings.Connection, strinsert, AppSettings.ConnectionStatus, Nothing) = 1 And Trim(AppSettings.ConnectionStatus) = "" Then
                col_ord_idto += 1
            Else
                MessageBox.Show(AppSettings.ConnectionStatus)
            End If
        Next

    End Sub

    ''' <summary>
    ''' The four statements are sent one after another. A failure in one only shows the status and
    ''' the rest still run, but an exception skips the remaining ones.
    ''' </summary>
    Private Sub DeleteShareRecords(ByVal recordId As Integer)
        Try
            Dim strsql As String = AppSettings.LogPath & "Select Max (Col_Id) From " & AppSettings.CompanyId & ""
            Dim stamping As Object = If("SELECT MAX(Col_Id) FROM " & strsql, "")
            _remoteServer.InitialiseConn(AppSettings.Connection, CStr(stamping), AppPaths2.GetConnectionType(), 803)
            ' All four statement texts are the record id turned into text, for example "42" for
            ' recordId 42.
            Dim deleteQuery1 As String = "" & recordId
            Dim deleteQuery2 As String = "" & recordId
            Dim deleteQuery3 As String = "" & recordId
            Dim deleteQuery4 As String = "" & recordId
            ' The success branch is empty: nothing happens on success, and only a failure shows a
            ' message.
            If _remoteServer.ExecuteNonQueryNew(AppSettings.Connection, deleteQuery1, AppSettings.ConnectionStatus, Nothing) = 1 And Trim(AppSettings.ConnectionStatus) = "" Then
            Else
                MessageBox.Show(AppSettings.ConnectionStatus)
            End If
            If _remoteServer.ExecuteNonQueryNew(AppSettings.Connection, deleteQuery2, AppSettings.ConnectionStatus, Nothing) = 1 And Trim(AppSettings.ConnectionStatus) = "" Then
            Else
                MessageBox.Show(AppSettings.ConnectionStatus)
            End If
            If _remoteServer.ExecuteNonQueryNew(AppSettings.Connection, deleteQuery3, AppSettings.ConnectionStatus, Nothing) = 1 And Trim(AppSettings.ConnectionStatus) = "" Then
            Else
                MessageBox.Show(AppSettings.ConnectionStatus)
            End If
            If _remoteServer.ExecuteNonQueryNew(AppSettings.Connection, deleteQuery4, AppSettings.ConnectionStatus, Nothing) = 1 And Trim(AppSettings.ConnectionStatus) = "" Then
            Else
                MessageBox.Show(AppSettings.ConnectionStatus)
            End If
        Catch ex As Exception
            ' A non-numeric setting, a failed connection or an error thrown by the remote call
            ' ends the method here with a critical message box.
            MsgBox(ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub

    ''' <summary>
    ''' Updates the existing record whose Col_Id equals _pageCount with the current form values. An
    ''' exception ends the update with its message shown and leaves the fields unchanged.
    ''' </summary>
    Private Sub SaveShareCapital2()
        Try
            ' The target string is built exactly as in SaveShareCapital, so both methods address
            ' the same text after "insert into" or "update".
            Dim strsql As String = AppSettings.LogPath & "Select Max (Col_Id) From " & AppSettings.CompanyId & ""
            Dim stamping As Object = If("SELECT MAX(Col_Id) FROM " & strsql, "")
            _remoteServer.InitialiseConn(AppSettings.Connection, CStr(stamping), AppPaths2.GetConnectionType(), 829)
            Dim cmdtexts As String
            Dim cmdParams As OleDbCommand = New OleDbCommand()

            ' Only the row whose Col_Id matches @Col_Id is changed. The set clause ends with
            ' call_unpaid and then prep_id, which matches the order of the last three parameters
            ' below.
            cmdtexts = "update " & strsql & " set [Auth_ShareType]=@Auth_ShareType ,Auth_Sharenum=@Auth_Sharenum ,Auth_Nom_Txt =@Auth_Nom_Txt,Auth_Tot_Txt=@Auth_Tot_Txt,Issued_Sharenum=@Issued_Sharenum,Issued_Nom_Txt=@Issued_Nom_Txt,Issued_Tot_Txt=@Issued_Tot_Txt,Subscribed_Sharenum=@Subscribed_Sharenum,Subscribed_nom_Txt=@Subscribed_nom_Txt,Subscribed_tot_Txt=@Subscribed_tot_Txt,Paidup_Sharenum=@Paidup_Sharenum, Paidup_nom_Txt=@Paidup_nom_Txt,Paidup_tot_Txt=@Paidup_tot_Txt,Unpaid_bydir_Txt=@Unpaid_bydir_Txt,Unpaid_byother_txt=@Unpaid_byother_txt,Forfietedshr_Txt=@Forfietedshr_Txt,ForfietedreisShar_Txt=@ForfietedreisShar_Txt,col_ord_id=@col_ord_id,share_res_Txt=@share_res_Txt,Amnt_share_txt=@Amnt_share_txt,descp_share_txt=@descp_share_txt,agg_num_fullpaid_txt=@agg_num_fullpaid_txt,agg_num_bonus_txt=@agg_num_bonus_txt,agg_num_sharecall_txt=@agg_num_sharecall_txt,agg_num_orgpaid_txt=@agg_num_orgpaid_txt,term_share_txt=@term_share_txt,right_pref_share_txt=@right_pref_share_txt,details_pref_share_txt=@details_pref_share_txt, subpaidup_Txt=@subpaidup_Txt,Subpaidup_nom_Txt=@Subpaidup_nom_Txt,Subpaidup_tot_Txt=@Subpaidup_tot_Txt,Subnotpaidup_Txt=@Subnotpaidup_Txt,Subnotpaidup_nom_Txt=@Subnotpaidup_nom_Txt,Subnotpaidup_tot_Txt=@Subnotpaidup_tot_Txt,call_unpaid=@Call_unpaid,prep_id=@prep_id where Col_Id = @Col_Id"

            cmdParams.Parameters.AddWithValue("@Auth_ShareType", Trim(cmb_AuthShareType.Text))
            cmdParams.Parameters.AddWithValue("@Auth_Sharenum", Val(Trim(txt_AuthShareNum.Text)))
            cmdParams.Parameters.AddWithValue("@Auth_Nom_Txt", Val(Trim(txt_AuthNominalvalue.Text)))
            cmdParams.Parameters.AddWithValue("@Auth_Tot_Txt", Val(Trim(txt_AuthTotalvalue.Text)))
            cmdParams.Parameters.AddWithValue("@Issued_Sharenum", Val(Trim(txt_IssuedShareNum.Text)))
            cmdParams.Parameters.AddWithValue("@Issued_Nom_Txt", Val(Trim(txt_IssuedNominalvalue.Text)))
            cmdParams.Parameters.AddWithValue("@Issued_Tot_Txt", Val(Trim(txt_IssuedTotalvalue.Text)))
            cmdParams.Parameters.AddWithValue("@Subscribed_Sharenum", Val(Trim(txt_SubscribedShareNum.Text)))
            cmdParams.Parameters.AddWithValue("@Subscribed_nom_Txt", Val(Trim(txt_SubscribedNominalvalue.Text)))
            cmdParams.Parameters.AddWithValue("@Subscribed_tot_Txt", Val(Trim(txt_SubscribedTotalvalue.Text)))
            cmdParams.Parameters.AddWithValue("@Paidup_Sharenum", Val(Trim(txt_PaidupShareNum.Text)))
            ' As in the insert, the nominal paid-up value is always overwritten with 0.
            cmdParams.Parameters.AddWithValue("@Paidup_nom_Txt", 0)
            cmdParams.Parameters.AddWithValue("@Paidup_tot_Txt", Val(Trim(txt_PaidupTotalvalue.Text)))
            cmdParams.Parameters.AddWithValue("@Unpaid_bydir_Txt", Val(Trim(txt_unpaidbydirector.Text)))
            cmdParams.Parameters.AddWithValue("@Unpaid_byother_txt", Val(Trim(txt_unpaidbyother.Text)))
            cmdParams.Parameters.AddWithValue("@Forfietedshr_Txt", Val(Trim(txt_Forefeitedshare.Text)))
            cmdParams.Parameters.AddWithValue("@ForfietedreisShar_Txt", Val(Trim(txt_Forefeitedreissuedshare.Text)))
            ' The year code is chosen here, partway through building the parameters, rather than
            ' at the start as in SaveShareCapital. The rule is the same: only "Previous Year"
            ' selects AppSettings.Original.
            If cmb_year.Text = "Previous Year" Then
                _currentYearCode = CInt(AppSettings.Original)
            Else
                _currentYearCode = CInt(AppSettings.Current)
            End If
            cmdParams.Parameters.AddWithValue("@col_ord_id", _currentYearCode)
            cmdParams.Parameters.AddWithValue("@share_res_Txt", Val(Trim(txt_sharereserved.Text)))
            cmdParams.Parameters.AddWithValue("@Amnt_share_txt", Val(Trim(txt_amtofshare.Text)))
            cmdParams.Parameters.AddWithValue("@descp_share_txt", Trim(txt_despofshare.Text))
            cmdParams.Parameters.AddWithValue("@agg_num_fullpaid_txt", Val(Trim(txt_aggnumoffullypaid.Text)))
            cmdParams.Parameters.AddWithValue("@agg_num_bonus_txt", Val(Trim(txt_aggnumofbonusshare.Text)))
            cmdParams.Parameters.AddWithValue("@agg_num_sharecall_txt", Val(Trim(txt_aggrnumofsharebouhtup.Text)))
            cmdParams.Parameters.AddWithValue("@agg_num_orgpaid_txt", Val(Trim(txt_orgpaidup.Text)))
            cmdParams.Parameters.AddWithValue("@term_share_txt", Trim(txt_termsofsecurity.Text))
            cmdParams.Parameters.AddWithValue("@right_pref_share_txt", Trim(txt_rightprefandrestriction.Text))
            cmdParams.Parameters.AddWithValue("@details_pref_share_txt", Trim(txt_detailsofpref.Text))
            cmdParams.Parameters.AddWithValue("@subpaidup_Txt", Val(Trim(txt_subpaidupShareNum.Text)))
            cmdParams.Parameters.AddWithValue("@Subpaidup_nom_Txt", Val(Trim(txt_subpaidupnominal.Text)))
            cmdParams.Parameters.AddWithValue("@Subpaidup_tot_Txt", Val(Trim(txt_subpaiduptotal.Text)))
            cmdParams.Parameters.AddWithValue("@Subnotpaidup_Txt", Val(Trim(txt_subnotpaidupShareNum.Text)))
            cmdParams.Parameters.AddWithValue("@Subnotpaidup_nom_Txt", Val(Trim(txt_subnotpaidupnominal.Text)))
            cmdParams.Parameters.AddWithValue("@Subnotpaidup_tot_Txt", Val(Trim(txt_subnotpaiduptotal.Text)))
            ' Call_unpaid is added before prep_id here, the reverse of the insert, because this
            ' order must follow the set clause.
            cmdParams.Parameters.AddWithValue("@Call_unpaid", Val(Trim(txt_CallsUnpaidbyofficer.Text)))
            cmdParams.Parameters.AddWithValue("@prep_id", _previousYearCode)
            ' _pageCount selects the row to update. If no row has that Col_Id, the call returns 0
            ' and the status message is shown.
            cmdParams.Parameters.AddWithValue("@Col_Id", _pageCount)

            ' This uses the same success test as the insert: exactly one affected row and a blank
            ' status clear the form, and anything else shows the status text.
            If _remoteServer.ExecuteNonQueryNew(AppSettings.Connection, cmdtexts, AppSettings.ConnectionStatus, SessionState.GetParameterBytes(cmdParams)) = 1 And Trim(AppSettings.ConnectionStatus) = "" Then
                ClearInputFields()
            Else
                MessageBox.Show(AppSettings.ConnectionStatus)
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub

End Class
