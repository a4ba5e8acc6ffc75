' Maintains the Designation table of a company's Access database through a list and one text box,
' sending every read and write through the RemoteServer object after initialising it with a Jet
' connection string. Load sets the database path and fills the list. Selecting a row loads its
' name and ID and switches the button to edit mode; the button then either inserts a row with the
' next ID or updates the selected one, and refills the list. Ctrl+Delete checks the USER table for
' references and deletes the row only when none exist and the user confirms.
Imports System.Data.OleDb
Imports App
Imports RemoteClass
Public Class Frm_Designationmas
    ''' <summary>
    ''' Path of the company's ALEDGER.mdb, set on load; every connection string in this form is
    ''' built from it.
    ''' </summary>
    Dim DataBaseName As String = ""
    Dim IsAdd As Boolean = False
    ''' <summary>
    ''' Stored ID of the row last selected in the list, used as the key by the Edit branch.
    ''' </summary>
    Dim designationID As Integer
    ''' <summary>
    ''' ID chosen by Ctrl+Delete; Designationuse and Delete read this field rather than their ID
    ''' parameters, so it must be set before either runs.
    ''' </summary>
    Dim CurrentID As Integer = 0
    Dim oRemoteServer As New RemoteServer
    Private Sub Frm_Designationmas_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Me.Dispose(True)
    End Sub
    Private Sub FormLoad(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.StartPosition = FormStartPosition.CenterScreen
        ' Each company keeps its own ALEDGER.mdb under DATA_PATH; the path must be set before
        ' fill, which builds its connection string from it.
        DataBaseName = "DATA_PATH\" & CStr(AppSettings.CompanyName2) & "\SetData\ALEDGER.mdb"
        fill()
    End Sub
    Private Sub Add_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_add.Click
        ' Trimming first means a name made only of spaces is rejected like an empty one.
        If Len(Trim(txt_Desiname.Text)) = 0 Then
            Dim answer As MsgBoxResult
            answer = MsgBox("Enter the Designation...Designation name is mandatory.", MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        Update_Added()
    End Sub
    Private Sub Update_Added()
        Try
            Dim CGST_SchedulerFrequencyDesignation As Double
            Dim ds As New DataSet
            Dim sqlstr As String = ""
            Dim dtActiveSchedulerDetails As DataTable
            Dim cmd As New OleDbCommand, cmd1 As New OleDbCommand, cmd2 As New OleDbCommand
            ' Jet 4.0 connection string for the company database, passed to InitialiseConn before
            ' each remote call below.
            sqlstr = "Data Source = " & DataBaseName & ";provider=Microsoft.jet.oledb.4.0;user id=admin;password="
            ' The button caption selects the mode: the selection handler sets "Edit" and a
            ' successful edit puts back "+ Add"; any other caption skips straight to the refresh.
            Select Case btn_add.Text
                Case "+ Add"
                    dtActiveSchedulerDetails = New DataTable
                    oRemoteServer.InitialiseConn(AppSettings.Connection, sqlstr, Application.StartupPath, 0)
                    oRemoteServer.GetDataTable(AppSettings.Connection, "Select * From Designation WHERE [isDeleted] = 0", AppSettings.ConnectionStatus, dtActiveSchedulerDetails, "Bsxbrl")
                    ' The new ID is the highest active ID plus one: if the highest is 7, the new
                    ' designation gets 8. An empty table gives 1.
                    CGST_SchedulerFrequencyDesignation = 0
                    For Each dr As DataRow In dtActiveSchedulerDetails.Rows
                        If CDbl(dr("ID")) > CGST_SchedulerFrequencyDesignation Then CGST_SchedulerFrequencyDesignation = CDbl(dr("ID"))
                    Next
                    CGST_SchedulerFrequencyDesignation += 1
                    oRemoteServer.InitialiseConn(AppSettings.Connection, sqlstr, Application.StartupPath, 0)
                    ' The duplicate check has no isDeleted filter, so it also matches deleted
                    ' rows; apostrophes are doubled so the name stays inside the SQL literal.
                    oRemoteServer.GetDataSet(AppSettings.Connection, "SELECT * FROM Designation WHERE UCASE(DesignationName)= '" & Replace(txt_Desiname.Text, "'", "''") & "'", AppSettings.ConnectionStatus, ds, "SchedulerFrequency")
                    If ds.Tables(0).Rows.Count = 0 Then
                        cmd.CommandText = "Designation_ADD"
                        cmd.CommandTimeout = 0
                        cmd.CommandType = CommandType.StoredProcedure
                        ' OleDb binds stored-procedure parameters by position, not by name, so
                        ' Designation_ADD gets the ID first and the trimmed name second; the Edit
                        ' branch sends them in the opposite order.
                        Dim param As OleDbParameter = cmd.Parameters.AddWithValue("@DesignationID", CGST_SchedulerFrequencyDesignation)
                        Dim param1 As OleDbParameter = cmd.Parameters.AddWithValue("@DesignationName", Trim(txt_Desiname.Text))
                        oRemoteServer.InitialiseConn(AppSettings.Connection, sqlstr, Application.StartupPath, 0)
                        ' Success is any affected-row count above zero; with zero rows no message
                        ' is shown.
                        If CInt(oRemoteServer.ExecuteNonQueryNew(AppSettings.Connection, cmd.CommandText, AppSettings.ConnectionStatus, SessionState.SerializeParameters(cmd))) > 0 Then
                            IsAdd = False
                            Dim answer As MsgBoxResult
                            answer = MsgBox("Designation added successfully...", MsgBoxStyle.Information)
                        End If
                    Else
                        Dim answer As MsgBoxResult
                        answer = MsgBox("Designation already exits...", MsgBoxStyle.Exclamation)
                        ' The list is refreshed here and again after the Select, and the typed
                        ' name stays in the box.
                        fill()
                    End If
                Case "Edit"
                    cmd.CommandText = "DESIGNATION_Edit"
                    cmd.CommandTimeout = 0
                    cmd.CommandType = CommandType.StoredProcedure
                    Dim param2 As OleDbParameter = cmd.Parameters.AddWithValue("@DesignationName", Trim(txt_Desiname.Text))
                    Dim param3 As OleDbParameter = cmd.Parameters.AddWithValue("@DesignationID", designationID)
                    oRemoteServer.InitialiseConn(AppSettings.Connection, sqlstr, Application.StartupPath, 0)
                    If CInt(oRemoteServer.ExecuteNonQueryNew(AppSettings.Connection, cmd.CommandText, AppSettings.ConnectionStatus, SessionState.SerializeParameters(cmd))) > 0 Then
                        IsAdd = False
                        Dim answer As MsgBoxResult
                        answer = MsgBox("Designation has been Updated successfully...", MsgBoxStyle.Information)
                        ' Clearing the box and restoring the caption returns the form to add mode.
                        txt_Desiname.Text = ""
                        btn_add.Text = "+ Add"
                    End If
            End Select
            fill()
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub
    Private Sub fill()
        Try
            Dim dsSheedetails As New DataSet
            Dim odaform As New OleDbDataAdapter
            Dim Cmd As New OleDbCommand
            Dim sqlstr As String = ""
            sqlstr = "Data Source = " & DataBaseName & ";provider=Microsoft.jet.oledb.4.0;user id=admin;password="
            oRemoteServer.InitialiseConn(AppSettings.Connection, sqlstr, Application.StartupPath, 0)
            ' Only rows with IsDeleted = 0 are listed, matching the rows used for the next-ID
            ' calculation.
            oRemoteServer.GetDataSet(AppSettings.Connection, "SELECT * FROM Designation WHERE [IsDeleted]=0", AppSettings.ConnectionStatus, dsSheedetails, "SchedulerFrequency")
            Dim j As Int32 = 0
            Dim lvi As ListViewItem = New ListViewItem
            lst_designation.Items.Clear()
            If dsSheedetails.Tables(0).Rows.Count > 0 Then
                For j = 0 To dsSheedetails.Tables(0).Rows.Count - 1
                    ' Row j appears as number j + 1, so the third row shows 3 whatever its stored
                    ' ID; the Designation and Zone columns follow as subitems 1 and 2.
                    lvi = lst_designation.Items.Add(CStr(j + 1))
                    lvi.Tag = dsSheedetails.Tables(0).Rows(j)("ID")
                    lvi.SubItems.Add(dsSheedetails.Tables(0).Rows(j)("Designation"))
                    lvi.SubItems.Add(dsSheedetails.Tables(0).Rows(j)("Zone"))
                Next
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub
    Private Sub lst_designation_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lst_designation.SelectedIndexChanged
        ' Deselecting also fires this event; with nothing selected the form keeps its current mode
        ' and ID.
        If lst_designation.SelectedItems.Count = 0 Then Exit Sub
        ' This reads the stored ID kept in the item's Tag; column 0 shows only the list
        ' position.
        designationID = CInt(lst_designation.SelectedItems(0).Tag)
        txt_Desiname.Text = lst_designation.SelectedItems(0).SubItems(1).Text
        btn_add.Text = "Edit"
    End Sub
    Private Sub lst_designation_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles lst_designation.KeyDown
        ' Any exception in this handler, such as reading SelectedItems(0) with nothing selected or
        ' one rethrown by Designationuse, ends it with no message and no refresh.
        Try
            ' VB evaluates the comparison before And, so this is true only for Ctrl+Delete.
            If e.Control And e.KeyCode = Keys.Delete Then
                ' The item's Tag holds the stored ID set by fill.
                CurrentID = CInt(lst_designation.SelectedItems(0).Tag)

                ' Designationuse returns True only when no USER row references the ID, so True
                ' here means the delete may be offered.
                If Designationuse(CurrentID, DataBaseName) Then

                    If MessageBox.Show("Deleting this scheduler Frequency will automatically delete all particular Payment Details depending on that Scheduler Frequency. Are you sure you want to delete ?", "LORVOLIA", MessageBoxButtons.YesNo, MessageBoxIcon.Warning) = DialogResult.Yes Then
                        Delete(CurrentID, DataBaseName)
                    End If
                Else
                    Dim answer As DialogResult = MessageBox.Show("This designation is already assigned to User...You cannot delete this...", "LORVOLIA", MessageBoxButtons.OK)
                End If
                ' The list is refilled whether or not anything was deleted.
                fill()
            End If
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Errors are shown here rather than passed on, so the caller still refreshes the list
    ''' afterwards.
    ''' </summary>
    Private Sub Delete(ByVal ID As Integer, ByVal DBConnStr As String)
        Try
            Dim sqlstr As String = "", cmd1 As New OleDbCommand
            sqlstr = "Data Source = " & DBConnStr & ";provider=Microsoft.jet.oledb.4.0;user id=admin;password="
            ' This removes the row outright instead of setting IsDeleted, and the key comes from
            ' CurrentID, not the ID parameter.
            cmd1.CommandText = "DELETE From Designation WHERE Designation.ID=" & CStr(CurrentID)
            cmd1.CommandType = CommandType.Text
            oRemoteServer.InitialiseConn(AppSettings.Connection, sqlstr, Application.StartupPath, 0)
            ' Only exactly one affected row counts as success; zero, as for an ID already gone,
            ' shows the error message.
            If CInt(oRemoteServer.ExecuteNonQueryNew(AppSettings.Connection, cmd1.CommandText, AppSettings.ConnectionStatus, Nothing)) = 1 Then
                Dim answer As DialogResult = MessageBox.Show("Designation deleted successfully...", "LORVOLIA", MessageBoxButtons.OK)
            Else
                Dim answer As DialogResult = MessageBox.Show("Error in deleting Designation...", "LORVOLIA", MessageBoxButtons.OK)
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "LORVOLIA", MessageBoxButtons.OK)
        End Try
    End Sub
    Private Function Designationuse(ByVal ID As Integer, ByVal DBConnStr As String) As Boolean
        Dim UseStatus As Boolean = False
        Try

            Dim sqlstr As String = ""
            sqlstr = "Data Source = " & DBConnStr & ";provider=Microsoft.jet.oledb.4.0;user id=admin;password="
            Dim cmd3 As New OleDbCommand
            cmd3.CommandText = "SELECT * FROM USER WHERE Designationid =" & CStr(CurrentID)
            cmd3.CommandType = CommandType.Text
            Dim ds As New DataSet
            Dim CmdDa As New OleDbDataAdapter
            oRemoteServer.InitialiseConn(AppSettings.Connection, sqlstr, Application.StartupPath, 0)
            oRemoteServer.GetDataSet(AppSettings.Connection, "SELECT * FROM USER WHERE Designationid =" & CStr(CurrentID), AppSettings.ConnectionStatus, ds, "schedulerFrequency")
            ' One referencing user row is enough to block the delete: for designation ID 4, any
            ' USER row with Designationid 4 gives False.
            If ds.Tables(0).Rows.Count > 0 Then

                UseStatus = False

            Else
                UseStatus = True
            End If
            ' If the query throws, the exception is passed on to the caller, which shows it, so
            ' no delete is offered.
            Return UseStatus
        Catch ex As Exception
            Throw
        End Try
    End Function
End Class
