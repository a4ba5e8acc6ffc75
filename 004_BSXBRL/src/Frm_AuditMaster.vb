' Maintains auditor records and links one auditor to the company whose ID is held in
' AppSettings.SessionTimeout. On load the form fills the country list, shows the auditor linked to
' that company and lists every active auditor. Each database step goes through the shared RObj:
' InitialiseConn is called with the target file's connection string, and then GetDataSet or
' ExecuteNonQueryNew runs. A save writes an auditor row to tbl_User_Auditor_Details and a link row
' in tbl_Company_Auditor_Details that ties that auditor ID to the company. Double-clicking a list
' row sets auditId and update_status, which switch Save from inserting a new auditor to rewriting
' that row. Ctrl+Delete marks a row inactive rather than removing it.
Imports App

Public Class Frm_AuditMaster
    ''' <summary>
    ''' Becomes True only after a double-click loads a row. btn_save_Click reads it to choose update
    ''' over insert and resets it to False after every update attempt.
    ''' </summary>
    Public update_status As Boolean = False
    ''' <summary>
    ''' ID of the row loaded by double-click. update_detail uses it both as the WHERE key of the
    ''' auditor update and as the AuditorId written into the company link.
    ''' </summary>
    Public auditId As Integer
    ''' <summary>
    ''' Set by save_detail and reset to False by btn_save_Click before each insert. It is read
    ''' afterward to decide whether the form is cleared.
    ''' </summary>
    Public result As Boolean = False
    ''' <summary>
    ''' Built in Load from SessionTimeout, so a value of 12 gives "Company12.mdb". fillcountry reads
    ''' countries from this file under AppSettings.ConnectionString, so it must be set before
    ''' fillcountry runs.
    ''' </summary>
    Private dataFileName As String = ""
    Dim FrmAuditMaster As Frm_AuditMaster
    ''' <summary>
    ''' One instance is shared by every method. Each method calls InitialiseConn right before its
    ''' query because the target file changes between Auditor.mdb, Master.mdb and the company file.
    ''' </summary>
    Dim RObj As New RemoteClass.RemoteServer

    ''' <summary>
    ''' Scales the form's layout through FormResizer against a 1024 by 768 base size; nothing inside
    ''' this form calls it.
    ''' </summary>
    Public Sub SendOption()
        Dim obj As New FormResizer.FormResizer
        obj.ResizeForm(Me, 1024, 768)
    End Sub

    Private Sub Frm_AuditMaster_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Dispose(True)
    End Sub

    ''' <summary>
    ''' The call order matters. dataFileName must exist before fillcountry. fillcountry's
    ''' SelectedIndex = 0 raises cmb_country_SelectedIndexChanged, which fills the state list before
    ''' fill_details assigns the stored state. load_details then builds the grid.
    ''' </summary>
    Private Sub Frm_AuditMaster_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.WindowState = FormWindowState.Maximized
        dataFileName = "Company" & AppSettings.SessionTimeout & ".mdb"
        fillcountry()
        fill_details()
        load_details()
    End Sub

    ''' <summary>
    ''' Shows the auditor linked to the current company. The join returns auditor rows whose ID
    ''' appears in a link row for that company, and only the first row is copied into the inputs.
    ''' With no link, the fields stay as they were. A DBNull column makes CStr throw, and the empty
    ''' Catch then leaves that field and every later field unfilled.
    ''' </summary>
    Private Sub fill_details()
        Dim dbName As String = "Auditor.mdb"
        Dim connstr As String = Application.StartupPath & "\Data\" & dbName
        Dim full_connstr As String = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & connstr
        Try
            Dim cmd_auditor As New OleDbCommand
            Dim dset As New DataSet
            ' The company ID is appended to the SQL text as a number. A value of 7 gives "...
            ' where c.CompanyId=7".
            cmd_auditor.CommandText = "select a.* from tbl_User_Auditor_Details a inner join tbl_Company_Auditor_Details c on a.ID=c.AuditorId where c.CompanyId=" & AppSettings.SessionTimeout & " "
            RObj.InitialiseConn(AppSettings.ReportSubtitle, full_connstr, Application.StartupPath, 0)
            RObj.GetDataSet(AppSettings.ReportSubtitle, cmd_auditor.CommandText, AppSettings.LastMessage, dset, "Auditor")
            If dset.Tables(0).Rows.Count > 0 Then
                txt_Name.Text = CStr(dset.Tables(0).Rows(0)("Name"))
                txt_report.Text = CStr(dset.Tables(0).Rows(0)("Report"))
                txt_AddLine1.Text = CStr(dset.Tables(0).Rows(0)("addline1"))
                txt_AddLine2.Text = CStr(dset.Tables(0).Rows(0)("addline2"))
                txt_City.Text = CStr(dset.Tables(0).Rows(0)("city"))
                txt_PinCode.Text = CStr(dset.Tables(0).Rows(0)("PINCODE"))
                cmb_country.Text = CStr(dset.Tables(0).Rows(0)("country"))
                cmb_state.Text = CStr(dset.Tables(0).Rows(0)("state"))
                txt_Email.Text = CStr(dset.Tables(0).Rows(0)("EmailID"))
                txt_Phone.Text = CStr(dset.Tables(0).Rows(0)("Phone"))
                txt_membership.Text = CStr(dset.Tables(0).Rows(0)("Membershipno"))
                txt_account.Text = CStr(dset.Tables(0).Rows(0)("accountno"))
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Runs only after valid_detail passes. With update_status False it inserts through save_detail
    ''' and clears the inputs on success. Otherwise it rewrites the loaded row through
    ''' update_detail. Both paths end by rebuilding the grid so the list shows the write.
    ''' </summary>
    Private Sub btn_save_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_save.Click
        If valid_detail() Then
            If Not update_status Then
                ' Clearing result first stops a True left over from an earlier save from clearing
                ' the form after a failed insert.
                result = False
                save_detail()
                If result Then
                    ' ClearControls empties the inputs. The state combo's text is then set back to
                    ' "Select" so the field shows a prompt instead of a blank.
                    SessionState.ClearControls(Me, True, "", "", "", "", "", "", "", "")
                    cmb_state.Text = "Select"
                End If
            ElseIf update_status Then
                If update_detail() Then
                    MessageBox.Show("Record Updated Successfully", "Auditor")
                End If
                ' Reset even when the update fails, so the next Save inserts unless a row is
                ' double-clicked again.
                update_status = False
            End If
            load_details()
        End If
    End Sub

    ''' <summary>
    ''' Always inserts a new auditor row, then makes the company point at it. When the company has
    ''' no link row, a new link is inserted. When it already has one, every link row for the company
    ''' is repointed to the new ID. The auditor that was linked before stays in the table as Active,
    ''' so the grid still lists it. result becomes True only when both writes report a value above
    ''' zero.
    ''' </summary>
    Private Function save_detail() As Boolean
        Dim dbName As String = "Auditor.mdb"
        Try
            Dim connstr As String = Application.StartupPath & "\Data\" & dbName
            Dim full_connstr As String = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & connstr
            Dim cmd_count As New OleDbCommand
            Dim dset As New DataSet
            cmd_count.CommandText = "select count(*) as Auditor from tbl_Company_Auditor_Details where CompanyId=" & AppSettings.SessionTimeout & " "
            RObj.InitialiseConn(AppSettings.ReportSubtitle, full_connstr, Application.StartupPath, 0)
            RObj.GetDataSet(AppSettings.ReportSubtitle, cmd_count.CommandText, AppSettings.LastMessage, dset, "Auditor")

            ' The count comes back as the column aliased Auditor. Zero means the company has no
            ' link yet, so the branch inserts one. Any other count takes the Else branch, which
            ' updates the existing link.
            If dset.Tables(0).Rows(0)("Auditor") = 0 Then
                Dim cmd_id As New OleDbCommand
                Dim cmd_insert As New OleDbCommand
                Dim dset1 As New DataSet
                ' The next ID is the highest existing ID plus one, and iif(isnull(...)) turns an
                ' empty table's null max into 0. IDs 1, 2 and 5 give 6; an empty table gives 1.
                cmd_id.CommandText = "select iif(isnull(max(ID)),0,max(ID))+1 as NewID from tbl_User_Auditor_Details"
                RObj.InitialiseConn(AppSettings.ReportSubtitle, full_connstr, Application.StartupPath, 0)
                RObj.GetDataSet(AppSettings.ReportSubtitle, cmd_id.CommandText, AppSettings.LastMessage, dset1, "AuditorDetail")
                If dset1.Tables(0).Rows.Count > 0 Then
                    Dim newId As Integer = CInt(dset1.Tables(0).Rows(0)("NewID"))
                    ' Active is written as the literal True, which is why there are 16 columns but
                    ' only 15 placeholders. OleDb binds "?" by position and ignores the parameter
                    ' names, so the AddWithValue calls must keep exactly this column order.
                    cmd_insert.CommandText = "insert into tbl_User_Auditor_Details(ID,Name,Report,addline1,addline2,city,state_id,state,country_id,country,PINCODE,EmailId,Phone,Membershipno,accountno,Active) values(?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,True)"
                    cmd_insert.CommandTimeout = 0
                    cmd_insert.CommandType = CommandType.Text
                    cmd_insert.Parameters.AddWithValue("@ID", newId)
                    cmd_insert.Parameters.AddWithValue("@Name", txt_Name.Text.Trim())
                    cmd_insert.Parameters.AddWithValue("@Report", txt_report.Text.Trim())
                    cmd_insert.Parameters.AddWithValue("@addline1", txt_AddLine1.Text.Trim())
                    cmd_insert.Parameters.AddWithValue("@addline2", txt_AddLine2.Text.Trim())
                    cmd_insert.Parameters.AddWithValue("@city", txt_City.Text.Trim())
                    ' state_id is taken from the state list's ItemData only when the country text
                    ' is exactly INDIA. For any other country it is stored as 0, and only the
                    ' typed state name is kept.
                    If cmb_country.Text = "INDIA" Then
                        cmd_insert.Parameters.AddWithValue("@state_id", cmb_state.ItemData(cmb_state.SelectedIndex))
                    Else
                        cmd_insert.Parameters.AddWithValue("@state_id", 0)
                    End If
                    cmd_insert.Parameters.AddWithValue("@state", cmb_state.Text.Trim())
                    ' ItemData was filled in step with Items by fillcountry, so the selected index
                    ' maps a country name to its Code.
                    cmd_insert.Parameters.AddWithValue("@country_id", cmb_country.ItemData(cmb_country.SelectedIndex))
                    cmd_insert.Parameters.AddWithValue("@country", cmb_country.Text.Trim())
                    cmd_insert.Parameters.AddWithValue("@PINCODE", txt_PinCode.Text.Trim())
                    cmd_insert.Parameters.AddWithValue("@EmailId", txt_Email.Text.Trim())
                    cmd_insert.Parameters.AddWithValue("@Phone", txt_Phone.Text.Trim())
                    cmd_insert.Parameters.AddWithValue("@Membershipno", txt_membership.Text.Trim())
                    cmd_insert.Parameters.AddWithValue("@accountno", txt_account.Text.Trim())
                    RObj.InitialiseConn(AppSettings.ReportSubtitle, full_connstr, Application.StartupPath, 0)
                    ' The insert's command is never executed directly. Its text and a serialized
                    ' form of its parameters are passed to RObj, and the returned value is kept
                    ' for the success test below.
                    Dim FYI1 As Integer = CInt(RObj.ExecuteNonQueryNew(AppSettings.ReportSubtitle, cmd_insert.CommandText, AppSettings.LastMessage, SessionState.SerializeParameters(cmd_insert)))
                    Dim cmd_link As New OleDbCommand
                    cmd_link.CommandText = "insert into tbl_Company_Auditor_Details(AuditorId,CompanyId) values(?,?)"
                    cmd_link.Parameters.AddWithValue("@ID", newId)
                    cmd_link.Parameters.AddWithValue("@CompanyId", AppSettings.SessionTimeout)
                    RObj.InitialiseConn(AppSettings.ReportSubtitle, full_connstr, Application.StartupPath, 0)
                    Dim FYI2 As Integer = CInt(RObj.ExecuteNonQueryNew(AppSettings.ReportSubtitle, cmd_link.CommandText, AppSettings.LastMessage, SessionState.SerializeParameters(cmd_link)))
                    ' Both values must exceed zero. If the auditor row is written but the link
                    ' write returns 0, result stays False and the failure message is shown.
                    If FYI1 > 0 And FYI2 > 0 Then
                        result = True
                    End If
                    If result = True Then
                        Dim updatedMsg = MsgBox("Record Updated Successfully", MsgBoxStyle.Information)
                    Else
                        Dim failedMsg = MsgBox("Record Updation Failed", MsgBoxStyle.Information)
                    End If
                End If
            Else
                ' This path runs when the company is already linked to an auditor. It builds the
                ' same new ID and the same insert as above, but repoints the existing link instead
                ' of adding one.
                Dim cmd_id As New OleDbCommand
                Dim cmd_insert As New OleDbCommand
                cmd_id.CommandText = "select iif(isnull(max(ID)),0,max(ID))+1 as NewID from tbl_User_Auditor_Details"
                Dim dset1 As New DataSet
                RObj.InitialiseConn(AppSettings.ReportSubtitle, full_connstr, Application.StartupPath, 0)
                RObj.GetDataSet(AppSettings.ReportSubtitle, cmd_id.CommandText, AppSettings.LastMessage, dset1, "AuditorDetail")

                If dset1.Tables(0).Rows.Count > 0 Then
                    Dim newId As Integer = CInt(dset1.Tables(0).Rows(0)("NewID"))
                    cmd_insert.CommandText = "insert into tbl_User_Auditor_Details(ID,Name,Report,addline1,addline2,city,state_id,state,country_id,country,PINCODE,EmailId,Phone,Membershipno,accountno,Active) values(?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,True)"
                    cmd_insert.CommandTimeout = 0
                    cmd_insert.CommandType = CommandType.Text
                    cmd_insert.Parameters.AddWithValue("@ID", newId)
                    cmd_insert.Parameters.AddWithValue("@Name", txt_Name.Text.Trim())
                    cmd_insert.Parameters.AddWithValue("@Report", txt_report.Text.Trim())
                    cmd_insert.Parameters.AddWithValue("@addline1", txt_AddLine1.Text.Trim())
                    cmd_insert.Parameters.AddWithValue("@addline2", txt_AddLine2.Text.Trim())
                    cmd_insert.Parameters.AddWithValue("@city", txt_City.Text.Trim())
                    If cmb_country.Text = "INDIA" Then
                        cmd_insert.Parameters.AddWithValue("@state_id", cmb_state.ItemData(cmb_state.SelectedIndex))
                    Else
                        cmd_insert.Parameters.AddWithValue("@state_id", 0)
                    End If
                    cmd_insert.Parameters.AddWithValue("@state", cmb_state.Text.Trim())
                    cmd_insert.Parameters.AddWithValue("@country_id", cmb_country.ItemData(cmb_country.SelectedIndex))
                    cmd_insert.Parameters.AddWithValue("@country", cmb_country.Text.Trim())
                    cmd_insert.Parameters.AddWithValue("@PINCODE", txt_PinCode.Text.Trim())
                    cmd_insert.Parameters.AddWithValue("@EmailId", txt_Email.Text.Trim())
                    cmd_insert.Parameters.AddWithValue("@Phone", txt_Phone.Text.Trim())
                    cmd_insert.Parameters.AddWithValue("@Membershipno", txt_membership.Text.Trim())
                    cmd_insert.Parameters.AddWithValue("@accountno", txt_account.Text.Trim())
                    RObj.InitialiseConn(AppSettings.ReportSubtitle, full_connstr, Application.StartupPath, 0)
                    Dim FYI1 As Integer = CInt(RObj.ExecuteNonQueryNew(AppSettings.ReportSubtitle, cmd_insert.CommandText, AppSettings.LastMessage, SessionState.SerializeParameters(cmd_insert)))
                    Dim cmd_link As New OleDbCommand
                    ' Changes every link row of the current company to the new ID rather than
                    ' adding a second link. This is why the form shows only one auditor per
                    ' company.
                    cmd_link.CommandText = "update tbl_Company_Auditor_Details set AuditorId=? where CompanyId=?"
                    cmd_link.Parameters.AddWithValue("@ID", newId)
                    cmd_link.Parameters.AddWithValue("@CompanyId", AppSettings.SessionTimeout)
                    RObj.InitialiseConn(AppSettings.ReportSubtitle, full_connstr, Application.StartupPath, 0)
                    Dim FYI2 As Integer = CInt(RObj.ExecuteNonQueryNew(AppSettings.ReportSubtitle, cmd_link.CommandText, AppSettings.LastMessage, SessionState.SerializeParameters(cmd_link)))

                    If FYI1 > 0 And FYI2 > 0 Then
                        result = True
                    End If
                    If result = False Then
                        Dim failedMsg = MsgBox("Record Updation Failed", MsgBoxStyle.Information)
                    Else
                        MessageBox.Show("Records Saved successfully", "Auditor")
                    End If
                End If
            End If
        Catch ex As Exception
            ' Any exception in either branch ends up here. Exit Function skips the SaveFlag line
            ' below, so SaveFlag stays unchanged after a failed save.
            result = False
            Dim failedMsg = MsgBox("Record Updation Failed", MsgBoxStyle.Information)
            Exit Function
        End Try

        ' This runs only when the Try block completes, so SaveFlag is not set when the writes
        ' raise.
        AppSettings.SaveFlag = True
    End Function

    ''' <summary>
    ''' Rewrites the auditor loaded by double-click. When the company has no link row, it only
    ''' inserts a link to auditId, and the edited field values are not written in that case. When a
    ''' link exists, it updates row auditId and repoints the company's link to it. It returns True
    ''' unless the outer Try catches an exception, so a failed link insert in the inner Try still
    ''' returns True.
    ''' </summary>
    Private Function update_detail() As Boolean
        Dim dbName As String = "Auditor.mdb"
        Dim connstr As String = Application.StartupPath & "\Data\" & dbName
        Dim full_connstr As String = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & connstr
        Try
            Dim cmd_count As New OleDbCommand
            Dim dset As New DataSet
            cmd_count.CommandText = "select count(*) as Auditor from tbl_Company_Auditor_Details where CompanyId=" & AppSettings.SessionTimeout & " "
            RObj.InitialiseConn(AppSettings.ReportSubtitle, full_connstr, Application.StartupPath, 0)
            RObj.GetDataSet(AppSettings.ReportSubtitle, cmd_count.CommandText, AppSettings.LastMessage, dset, "Auditor")

            If dset.Tables(0).Rows(0)("Auditor") = 0 Then
                Dim cmd_link As New OleDbCommand
                Try
                    ' The inner Catch swallows any error from this insert, so the caller sees
                    ' success either way.
                    cmd_link.CommandText = "insert into tbl_Company_Auditor_Details(AuditorId,CompanyId) values(?,?)"
                    cmd_link.Parameters.AddWithValue("@ID", auditId)
                    cmd_link.Parameters.AddWithValue("@CompanyId", AppSettings.SessionTimeout)
                    RObj.InitialiseConn(AppSettings.ReportSubtitle, full_connstr, Application.StartupPath, 0)
                    Dim FYI1 As Integer = CInt(RObj.ExecuteNonQueryNew(AppSettings.ReportSubtitle, cmd_link.CommandText, AppSettings.LastMessage, SessionState.SerializeParameters(cmd_link)))
                Catch exLink As Exception
                End Try
            Else
                Dim cmd_update As New OleDbCommand
                ' The 14 SET values come first and ID last, matching the positional "?" order. The
                ' @ID parameter must therefore be added after accountno.
                cmd_update.CommandText = "update tbl_User_Auditor_Details set Name=?,Report=?,addline1=?,addline2=?,city=?,state_id=?,state=?,country_id=?,country=?,PINCODE=?,EmailId=?,Phone=?,Membershipno=?,accountno=? where ID=?"
                cmd_update.CommandTimeout = 0
                cmd_update.CommandType = CommandType.Text
                cmd_update.Parameters.AddWithValue("@Name", txt_Name.Text.Trim())
                cmd_update.Parameters.AddWithValue("@Report", txt_report.Text.Trim())
                cmd_update.Parameters.AddWithValue("@addline1", txt_AddLine1.Text.Trim())
                cmd_update.Parameters.AddWithValue("@addline2", txt_AddLine2.Text.Trim())
                cmd_update.Parameters.AddWithValue("@city", txt_City.Text.Trim())
                If cmb_country.Text = "INDIA" Then
                    cmd_update.Parameters.AddWithValue("@state_id", cmb_state.ItemData(cmb_state.SelectedIndex))
                Else
                    cmd_update.Parameters.AddWithValue("@state_id", 0)
                End If
                cmd_update.Parameters.AddWithValue("@state", cmb_state.Text.Trim())
                cmd_update.Parameters.AddWithValue("@country_id", cmb_country.ItemData(cmb_country.SelectedIndex))
                cmd_update.Parameters.AddWithValue("@country", cmb_country.Text.Trim())
                cmd_update.Parameters.AddWithValue("@PINCODE", txt_PinCode.Text.Trim())
                cmd_update.Parameters.AddWithValue("@EmailId", txt_Email.Text.Trim())
                cmd_update.Parameters.AddWithValue("@Phone", txt_Phone.Text.Trim())
                cmd_update.Parameters.AddWithValue("@Membershipno", txt_membership.Text.Trim())
                cmd_update.Parameters.AddWithValue("@accountno", txt_account.Text.Trim())
                cmd_update.Parameters.AddWithValue("@ID", auditId)
                RObj.InitialiseConn(AppSettings.ReportSubtitle, full_connstr, Application.StartupPath, 0)
                ' An error box appears only when the call returns 0 or less and LastMessage is not
                ' blank. A result of 0 with an empty LastMessage passes silently, and LastMessage
                ' supplies the text of the box.
                If Not (CInt(RObj.ExecuteNonQueryNew(AppSettings.ReportSubtitle, cmd_update.CommandText, AppSettings.LastMessage, SessionState.SerializeParameters(cmd_update))) > 0 Or AppSettings.LastMessage.Trim() = "") Then
                    MessageBox.Show(AppSettings.LastMessage)
                End If
                Dim cmd_link As New OleDbCommand
                cmd_link.CommandText = "update tbl_Company_Auditor_Details set AuditorId=? where CompanyId=?"
                cmd_link.Parameters.AddWithValue("@ID", auditId)
                cmd_link.Parameters.AddWithValue("@CompanyId", AppSettings.SessionTimeout)
                RObj.InitialiseConn(AppSettings.ReportSubtitle, full_connstr, Application.StartupPath, 0)
                ' The same check applies to the link update. The company's link rows are pointed
                ' at auditId even if it was already that value.
                If Not (CInt(RObj.ExecuteNonQueryNew(AppSettings.ReportSubtitle, cmd_link.CommandText, AppSettings.LastMessage, SessionState.SerializeParameters(cmd_link))) > 0 Or AppSettings.LastMessage.Trim() = "") Then
                    MessageBox.Show(AppSettings.LastMessage)
                End If
            End If
            ' Assigning to the function name sets the return value without leaving the function.
            update_detail = True
        Catch ex As Exception
            update_detail = False
            MessageBox.Show("Record Updation Failed", "Auditor")
        End Try
    End Function

    Private Sub btn_close_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_close.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Loads active countries sorted by name from the company file, skipping Code 0. Names go into
    ''' Items and codes into ItemData at the same index. Setting SelectedIndex to 0 selects the
    ''' first name alphabetically and raises SelectedIndexChanged, which loads the state list. On an
    ''' empty table that assignment throws, and the error is swallowed, leaving the list empty.
    ''' </summary>
    Private Sub fillcountry()
        Dim cmd_country As New OleDbCommand
        Try
            Dim connstr As String = AppSettings.ConnectionString & "\" & dataFileName
            Dim full_connstr As Object = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & connstr
            RObj.InitialiseConn(AppSettings.ReportSubtitle, CStr(full_connstr), Application.StartupPath, 0)
            Dim i As Integer
            Dim sqlstr As String = "select Code,CountryName from tbl_User_Country_Master where Active=true and Code<>0 order by CountryName"
            Dim dset As New DataSet
            RObj.GetDataSet(AppSettings.ReportSubtitle, sqlstr, AppSettings.LastMessage, dset, "Country")
            For i = 0 To dset.Tables(0).Rows.Count - 1
                cmb_country.Items.Add(dset.Tables("Country").Rows(i)("CountryName"))
                cmb_country.ItemData.Add(dset.Tables("Country").Rows(i)("Code"))
            Next
            cmb_country.SelectedIndex = 0
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Loads states from Master.mdb and puts "--Select--" with code 0 at index 0. valid_detail
    ''' rejects that entry, and a save would otherwise write state_id 0. Names and codes are added
    ''' in step so SelectedIndex maps to a Code.
    ''' </summary>
    Private Sub fillstate()
        Dim cmd_state As New OleDbCommand
        Dim i As Integer
        Dim full_connstr As String = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Application.StartupPath & "\Data\Master.mdb"
        Try
            Dim dset As New DataSet
            RObj.InitialiseConn(AppSettings.ReportSubtitle, full_connstr, Application.StartupPath, 0)
            RObj.GetDataSet(AppSettings.ReportSubtitle, "select Code,StateName from tbl_User_State_Master where Active=true order by StateName", AppSettings.LastMessage, dset, "State")
            cmb_state.Items.Add("--Select--")
            cmb_state.ItemData.Add(0)
            For i = 0 To dset.Tables(0).Rows.Count - 1
                cmb_state.Items.Add(dset.Tables("State").Rows(i)("StateName"))
                cmb_state.ItemData.Add(dset.Tables("State").Rows(i)("Code"))
            Next
            cmb_state.SelectedIndex = 0
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds the grid from all active auditors ordered by ID. Column 0 is a running number 1, 2,
    ''' 3..., and column 1 is the database ID, which the double-click and delete handlers read back.
    ''' Because inactive rows are filtered out, a soft-deleted auditor disappears here. Unlike the
    ''' other loaders, errors are shown to the user.
    ''' </summary>
    Private Sub load_details()
        Dim dbName As String = "Auditor.mdb"
        Dim cmd_month As New OleDbCommand
        Dim connstr As String = Application.StartupPath & "\Data\" & dbName
        Dim full_connstr As String = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & connstr
        Try
            cmd_month.CommandText = "select * from tbl_User_Auditor_Details where Active=True order by ID"
            cmd_month.CommandTimeout = 0
            cmd_month.CommandType = CommandType.Text
            Dim lstitem As New ListViewItem
            Dim i As Integer
            Dim itemcount As Integer = 1
            Dim dset As New DataSet
            RObj.InitialiseConn(AppSettings.ReportSubtitle, full_connstr, Application.StartupPath, 0)
            RObj.GetDataSet(AppSettings.ReportSubtitle, "select * from tbl_User_Auditor_Details where Active=True order by ID", AppSettings.LastMessage, dset, "AuditorDetail")
            lst_details.Items.Clear()
            If dset.Tables.Count > 0 Then
                For i = 0 To dset.Tables(0).Rows.Count - 1
                    ' Items.Add returns the new row, and the subitems are appended to it in column
                    ' order. The order must match the ListView's columns and keep the ID at index
                    ' 1.
                    lstitem = lst_details.Items.Add(CStr(itemcount))
                    lstitem.SubItems.Add(dset.Tables(0).Rows(i)("ID"))
                    lstitem.SubItems.Add(dset.Tables(0).Rows(i)("Name"))
                    lstitem.SubItems.Add(dset.Tables(0).Rows(i)("Report"))
                    ' The two address lines share one column joined by a space, so an empty second
                    ' line leaves a trailing space.
                    lstitem.SubItems.Add(dset.Tables(0).Rows(i)("addline1") & " " & dset.Tables(0).Rows(i)("addline2"))
                    lstitem.SubItems.Add(dset.Tables(0).Rows(i)("state"))
                    lstitem.SubItems.Add(dset.Tables(0).Rows(i)("country"))
                    lstitem.SubItems.Add(dset.Tables(0).Rows(i)("Membershipno"))
                    lstitem.SubItems.Add(dset.Tables(0).Rows(i)("accountno"))
                    itemcount = itemcount + 1
                Next
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub

    ''' <summary>
    ''' Checks the inputs in a fixed order and stops at the first failure, showing a message and
    ''' focusing that control. It returns True only when every check passes. AddLine2 and Phone are
    ''' not checked. Any exception leaves the result False, which blocks the save.
    ''' </summary>
    Private Function valid_detail() As Boolean
        valid_detail = False
        Try
            If Len(Trim(txt_Name.Text)) = 0 Then
                Dim k = MsgBox("Auditor Name cannot be left blank." & vbNewLine & "Please Fill valid Auditor Name to save ", MsgBoxStyle.Critical + vbOKOnly, "Alert")
                Dim a = txt_Name.Focus()
                Exit Function
            End If
            If Len(Trim(txt_report.Text)) = 0 Then
                Dim k = MsgBox("Report Name cannot be left blank.", MsgBoxStyle.Critical + vbOKOnly)
                Dim a = txt_report.Focus()
                Exit Function
            End If
            If Len(Trim(txt_AddLine1.Text)) = 0 Then
                Dim k = MsgBox("AddLine1 cannot be left blank." & vbNewLine & "Please Fill valid CID to save ", MsgBoxStyle.Critical + vbOKOnly, "Alert")
                Dim a = txt_AddLine1.Focus()
                Exit Function
            End If
            If Len(Trim(txt_City.Text)) = 0 Then
                Dim k = MsgBox("City cannot be left blank." & vbNewLine & "Please Fill valid CID to save ", MsgBoxStyle.Critical + vbOKOnly, "Alert")
                Dim a = txt_City.Focus()
                Exit Function
            End If
            If Len(Trim(cmb_state.Text)) = 0 Then
                Dim k = MsgBox("State cannot be left blank.", MsgBoxStyle.Critical + vbOKOnly, "Alert")
                Dim a = cmb_state.Focus()
                Exit Function
            End If
            ' The placeholder row added by fillstate counts as no state, even though its text is
            ' not blank.
            If cmb_state.Text = "--Select--" Then
                Dim k = MsgBox("State cannot be left blank." & vbNewLine & "Please select a valid State", MsgBoxStyle.Critical + vbOKOnly, "Alert")
                Dim a = cmb_state.Focus()
                Exit Function
            End If
            If Len(Trim(cmb_country.Text)) = 0 Then
                Dim k = MsgBox("Country cannot be left blank.", MsgBoxStyle.Critical + vbOKOnly, "Alert")
                Dim a = cmb_country.Focus()
                Exit Function
            End If
            If Len(Trim(txt_PinCode.Text)) = 0 Then
                Dim k = MsgBox("Pincode cannot be left blank.", MsgBoxStyle.Critical + vbOKOnly, "Alert")
                Dim a = txt_PinCode.Focus()
                Exit Function
            End If
            ' The PIN code is measured after trimming, with no upper bound or digit check here.
            ' "56001" is rejected, and "560001" or "ABCDEFG" passes.
            If Len(Trim(txt_PinCode.Text)) < 6 Then
                Dim k = MsgBox("Pincode cannot be less than 6 digit.", MsgBoxStyle.Critical + vbOKOnly, "Alert")
                Dim a = txt_PinCode.Focus()
                Exit Function
            End If
            If txt_Email.IsValidated = False Then
                Dim k = MsgBox("Email ID not specified.", MsgBoxStyle.Critical + vbOKOnly, "Alert")
                Dim a = txt_Email.Focus()
                Exit Function
            End If
            ' Membership and account numbers are measured untrimmed, so "12" fails but "1 2"
            ' passes with a length of 3.
            If txt_membership.Text.Length <= 2 Then
                Dim k = MsgBox("Minimum  Length of Membership No is 3", MsgBoxStyle.Critical + vbOKOnly, "Alert")
                Dim a = txt_membership.Focus()
                Exit Function
            End If
            If txt_account.Text.Length <= 2 Then
                Dim k = MsgBox("Minimum Length of Account No is 3", MsgBoxStyle.Critical + vbOKOnly, "Alert")
                Dim a = txt_account.Focus()
                Exit Function
            End If
            If txt_account.IsValidated = False Then
                Dim k = MsgBox("Account Number not specified.", MsgBoxStyle.Critical + vbOKOnly, "Alert")
                Dim a = txt_account.Focus()
                Exit Function
            End If
            valid_detail = True
        Catch ex As Exception
        End Try
    End Function

    ''' <summary>
    ''' Loads the double-clicked auditor into the inputs and arms update mode. The ID comes from
    ''' column 1 of the selected row. The grid is cleared before the inputs are filled, and the
    ''' Finally rebuilds it whether or not the load worked. With no selected row, SelectedItems(0)
    ''' throws, update_status stays unchanged and the grid is simply reloaded.
    ''' </summary>
    Private Sub lst_details_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lst_details.DoubleClick
        Dim cmd_month As New OleDbCommand
        Dim dbName As String = "Auditor.mdb"
        Dim connstr As String = Application.StartupPath & "\Data\" & dbName
        Dim full_connstr As String = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & connstr
        Try
            auditId = CInt(lst_details.SelectedItems(0).SubItems(1).Text)
            ' auditId is an Integer, so only a number can be appended here. A non-numeric cell
            ' fails earlier in CInt.
            cmd_month.CommandText = "select * from tbl_User_Auditor_Details where ID=" & auditId
            cmd_month.CommandTimeout = 0
            cmd_month.CommandType = CommandType.Text
            Dim lstitem As New ListViewItem
            Dim dset As New DataSet
            RObj.InitialiseConn(AppSettings.ReportSubtitle, full_connstr, Application.StartupPath, 0)
            RObj.GetDataSet(AppSettings.ReportSubtitle, cmd_month.CommandText, AppSettings.LastMessage, dset, "AuditorDetail")
            lst_details.Items.Clear()
            If dset.Tables(0).Rows.Count > 0 Then
                txt_Name.Text = CStr(dset.Tables(0).Rows(0)("Name"))
                txt_report.Text = CStr(dset.Tables(0).Rows(0)("Report"))
                txt_AddLine1.Text = CStr(dset.Tables(0).Rows(0)("addline1"))
                txt_AddLine2.Text = CStr(dset.Tables(0).Rows(0)("addline2"))
                txt_City.Text = CStr(dset.Tables(0).Rows(0)("city"))
                cmb_country.Text = CStr(dset.Tables(0).Rows(0)("country"))
                cmb_state.Text = CStr(dset.Tables(0).Rows(0)("state"))
                txt_Phone.Text = CStr(dset.Tables(0).Rows(0)("Phone"))
                txt_PinCode.Text = CStr(dset.Tables(0).Rows(0)("PINCODE"))
                txt_membership.Text = CStr(dset.Tables(0).Rows(0)("Membershipno"))
                txt_account.Text = CStr(dset.Tables(0).Rows(0)("accountno"))
                txt_Email.Text = CStr(dset.Tables(0).Rows(0)("EmailID"))
                ' Set only when the row was found, so an ID deleted meanwhile keeps the form in
                ' its previous mode.
                update_status = True
            End If
        Catch ex As Exception
        Finally
            load_details()
        End Try
    End Sub

    ''' <summary>
    ''' Repeats the state-list choice of SelectedIndexChanged on a click, without changing the
    ''' drop-down style.
    ''' </summary>
    Private Sub cmb_country_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmb_country.Click
        If cmb_country.SelectedIndex = 0 Then
            fillstate()
        Else
            cmb_state.ItemData.Clear()
            cmb_state.Items.Clear()
        End If
    End Sub

    ''' <summary>
    ''' Has no Handles clause, so it runs only if something wires it to an event.
    ''' </summary>
    Private Sub ClearFields(ByVal sender As Object, ByVal e As System.EventArgs)
        SessionState.ClearControls(Me, True, "", "", "", "", "", "", "", "")
    End Sub

    ''' <summary>
    ''' Index 0 gets the coded state list in a fixed DropDownList, so a listed state must be picked.
    ''' Any other country clears the list and makes the box editable, so a state name can be typed,
    ''' and save then stores state_id 0 unless the country text is INDIA.
    ''' </summary>
    Private Sub cmb_country_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmb_country.SelectedIndexChanged
        If cmb_country.SelectedIndex = 0 Then
            fillstate()
            cmb_state.DropDownStyle = ComboBoxStyle.DropDownList
        Else
            cmb_state.ItemData.Clear()
            cmb_state.Items.Clear()
            cmb_state.Text = ""
            cmb_state.DropDownStyle = ComboBoxStyle.DropDown
        End If
    End Sub

    Private Sub Frm_AuditMaster_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' Escape closes the form the same way btn_close does.
        If e.KeyCode = Keys.Escape Then
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Ctrl+Delete soft-deletes the selected auditor after a Yes confirmation and then reloads the
    ''' grid. In VB "=" binds tighter than "And", so the test is e.Control combined with the key
    ''' comparison. Val reads the ID from column 1 and gives 0 for non-numeric text. Having no
    ''' selected row throws, and the error is swallowed.
    ''' </summary>
    Private Sub lst_details_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles lst_details.KeyUp
        Dim dbName As String = "Auditor.mdb"
        Try
            If e.Control And e.KeyCode = Keys.Delete Then
                Dim k As Integer = 0
                k = CInt(Val(lst_details.SelectedItems(0).SubItems(1).Text))
                If MessageBox.Show("Do want to delete the highlighted Record", "Information", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                    delete_record(k, dbName)
                    load_details()
                End If
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Marks the row inactive instead of deleting it, so link rows that point at the ID remain.
    ''' load_details hides the row from then on. A return value of exactly 1 is treated as success,
    ''' and any other value shows the error box.
    ''' </summary>
    Private Sub delete_record(ByVal sl As Integer, ByVal conn As String)
        Try
            Dim dbName As String = "Auditor.mdb"
            Dim connstr As String = Application.StartupPath & "\Data\" & dbName
            Dim full_connstr As String = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & connstr
            Dim cmd As New OleDbCommand
            cmd.CommandText = "update tbl_User_Auditor_Details set Active= FALSE where ID=" & sl
            cmd.CommandType = CommandType.Text
            RObj.InitialiseConn(AppSettings.ReportSubtitle, full_connstr, Application.StartupPath, 0)
            If CInt(RObj.ExecuteNonQueryNew(AppSettings.ReportSubtitle, cmd.CommandText, AppSettings.LastMessage, Nothing)) = 1 Then
                MessageBox.Show("Deleted Successfully", "Information", MessageBoxButtons.OK)
            Else
                MessageBox.Show("Error in updating,please check", "Information", MessageBoxButtons.OK)
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Opens frm_auditor as a modal dialog for the membership number, but only when the number has
    ''' exactly 6 characters, although valid_detail accepts 3 or more. Each click stores a fresh
    ''' instance in FormRegistry.AuditorForm. An instance that is still live is disposed first, so
    ''' the dialog always starts from a new form and the current membership text.
    ''' </summary>
    Private Sub btn_Verify_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_Verify.Click
        If txt_membership.Text.Length = 6 Then
            If FormRegistry.AuditorForm Is Nothing Then
                FormRegistry.AuditorForm = New frm_auditor
                FormRegistry.AuditorForm.SendOption(txt_membership.Text)
                FormRegistry.AuditorForm.ShowDialog()
            Else
                If FormRegistry.AuditorForm.IsDisposed Then
                    FormRegistry.AuditorForm = New frm_auditor
                    FormRegistry.AuditorForm.SendOption(txt_membership.Text)
                    FormRegistry.AuditorForm.ShowDialog()
                Else
                    FormRegistry.AuditorForm.Dispose()
                    FormRegistry.AuditorForm = New frm_auditor
                    FormRegistry.AuditorForm.SendOption(txt_membership.Text)
                    FormRegistry.AuditorForm.ShowDialog()
                End If
            End If
        Else
            MessageBox.Show("Please Fill the Membership Number", "Information")
        End If
    End Sub
End Class
