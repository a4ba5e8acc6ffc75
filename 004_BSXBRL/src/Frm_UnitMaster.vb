' Maintains unit records (name, address, active flag) in tblUnitMaster through a remote server
' object, with a list of active units and two text boxes for editing. The save button's caption
' acts as the mode: "Save" inserts a new row, while "Edit" updates the row whose UID was taken
' from the selected list item. Ctrl+Delete hides the selected unit by setting isActive to '0'
' rather than removing the row. After each change FillListView reloads the table into the shared
' DataSet, and Fill_ListView1 then redraws the list from it, so the two must run in that order.
Imports System.Data.OleDb
Imports App
Public Class Frm_UnitMaster

    Dim CONN As OleDbConnection
    Dim cmd As OleDbCommand
    Dim adp As OleDbDataAdapter
    ''' <summary>
    ''' UID of the selected list item; 0 means nothing is selected, which blocks Ctrl+Delete.
    ''' </summary>
    Dim UnitId As Integer = 0
    ''' <summary>
    ''' Written by FillListView and read by Fill_ListView1.
    ''' </summary>
    Dim ds As DataSet
    Dim uploaddata As New RemoteClass.RemoteServer


    Sub SendOption()
        Me.StartPosition = FormStartPosition.CenterScreen
        FillListView()
        Fill_ListView1()
    End Sub
    Private Sub btn_Save_Click(sender As System.Object, e As System.EventArgs) Handles btn_Save.Click
        ' The caption is switched to "Edit" by the selection handler and back to "Save" by Clear.
        If btn_Save.Text = "Save" Then
            SaveData()
        ElseIf btn_Save.Text = "Edit" Then
            ' A non-zero flag makes SaveData update the name and address instead of deactivating
            ' the row.
            SaveData(1)
        End If
        FillListView()
        Fill_ListView1()
    End Sub
    Private Sub SaveData()

        Try
            uploaddata.InitialiseConn(AppSettings.ReportSubtitle, AppSettings.ReportFileName & AppSettings.UserName & EXTABSE, Application.StartupPath, 1)
            cmd = New OleDbCommand
            ' OleDb binds parameters by position, so they are added in the same order as the
            ' placeholders in the insert.
            Dim I1 As OleDbParameter = cmd.Parameters.AddWithValue("UnitName", Trim(txt_Name.Text))
            Dim I As OleDbParameter = cmd.Parameters.AddWithValue("UnitAddress", Trim(txt_Add.Text))
            Dim NN2 As OleDbParameter = cmd.Parameters.AddWithValue("isActive", 1)
            Dim Qrysel As String = "insert into tblUnitMaster (UnitName,UnitAddress,isActive) values(@UnitName,@UnitAddress,@isActive)"
            ' A positive affected-row count counts as success; otherwise the server's LastMessage
            ' is shown.
            If CInt(uploaddata.ExecuteNonQueryNew(AppSettings.ReportSubtitle, Qrysel, AppSettings.LastMessage, SessionState.GetCmd(cmd))) > 0 Then
                Dim dt As New DataTable
                uploaddata.InitialiseConn(AppSettings.ReportSubtitle, AppSettings.ReportFileName & AppSettings.UserName & EXTABSE, Application.StartupPath, 1)
                ' Re-reads the table so the first column of the first returned row can go into the
                ' replica file name below.
                uploaddata.GetDataTable(AppSettings.ReportSubtitle, "Select * from tblUnitMaster", AppSettings.LastMessage, dt, "Replicate")
                ' A failed copy only shows its message: the insert has already succeeded, so Clear
                ' and "Success" still follow.
                If Not uploaddata.CopyFile(Application.StartupPath, Application.StartupPath, Application.StartupPath & "Versioning", Application.StartupPath & ReplicateFolder & AppSettings.DefaultDateFormat & tbname & AppSettings.SessionTimeout & "_" & CStr(dt.Rows(0)(0)) & EXTABSE, AppSettings.LastMessage, False) Then
                    Dim dr As DialogResult = MessageBox.Show(AppSettings.LastMessage)
                End If
                Clear()
                Dim drl As DialogResult = MessageBox.Show("Success")
            Else
                Dim drm As DialogResult = MessageBox.Show(AppSettings.LastMessage)
            End If
        Catch ex As Exception
            Dim dre As DialogResult = MessageBox.Show(ex.Message)
        End Try

    End Sub
    Private Sub FillListView()
        Try
            ds = New DataSet
            uploaddata.InitialiseConn(AppSettings.ReportSubtitle, AppSettings.ReportFileName & AppSettings.UserName & EXTABSE, Application.StartupPath, 1)
            ' Errors are swallowed, leaving ds as an empty DataSet, so Fill_ListView1 then exits
            ' at its table check.
            uploaddata.GetDataSet(AppSettings.ReportSubtitle, "Select * From tblUnitMaster ", AppSettings.LastMessage, ds, "General")
        Catch ex As Exception
        End Try
    End Sub
    Private Sub Fill_ListView1()
        ListView1.Items.Clear()
        If ds Is Nothing OrElse Not ds.Tables.Contains("General") Then Exit Sub
        ' Only rows with isActive '1' are listed, so units deactivated with Ctrl+Delete disappear
        ' from view.
        Dim drop() As DataRow = ds.Tables("General").Select("isActive ='1'")
        For Each rdeals As DataRow In drop
            Dim a1 As New ListViewItem(CStr(rdeals("UnitName")))
            ' Subitem 1 holds the address and subitem 2 the UID, matching the indexes read back in
            ' ListView1_SelectedIndexChanged.
            Dim It As ListViewItem.ListViewSubItem = a1.SubItems.Add(CStr(rdeals("UnitAddress")))
            Dim It1 As ListViewItem.ListViewSubItem = a1.SubItems.Add(CStr(rdeals("UID")))
            Dim Ik As ListViewItem = ListView1.Items.Add(a1)
        Next
    End Sub

    Private Sub Clear()
        txt_Add.Text = ""
        txt_Name.Text = ""
        UnitId = 0
        btn_Save.Text = "Save"
    End Sub
    Private Sub SaveData(ByVal flag As Integer)
        Try

            cmd = New OleDbCommand
            Dim I1 As OleDbParameter = cmd.Parameters.AddWithValue("UnitName", Trim(txt_Name.Text))
            Dim I As OleDbParameter = cmd.Parameters.AddWithValue("UnitAddress", Trim(txt_Add.Text))
            Dim U As OleDbParameter = cmd.Parameters.AddWithValue("isActive", flag)
            Dim y As OleDbParameter = cmd.Parameters.AddWithValue("uniqueid", UnitId)

            ' A flag of 0 deactivates the row; any other value rewrites the name and address. The
            ' UID is appended from the integer field.
            If flag = 0 Then
                cmd.CommandText = "Update tblUnitMaster Set isActive='0' Where UID =" & UnitId
            Else
                cmd.CommandText = "Update tblUnitMaster Set UnitName=@UnitName, UnitAddress=@UnitAddress Where UID =" & UnitId
            End If


            uploaddata.InitialiseConn(AppSettings.ReportSubtitle, AppSettings.ReportFileName & AppSettings.UserName & EXTABSE, Application.StartupPath, 1)
            Dim rows As Integer = CInt(uploaddata.ExecuteNonQueryNew(AppSettings.ReportSubtitle, cmd.CommandText, AppSettings.LastMessage, SessionState.GetCmd(cmd)))
            ' The message appears only when no rows changed and LastMessage is not blank.
            If Not (rows > 0 Or Trim(AppSettings.LastMessage) = "") Then
                Dim dr As DialogResult = MessageBox.Show(AppSettings.LastMessage)
            End If

            If rows > 0 Then
                If flag <> 0 Then
                    Dim ds As DialogResult = MessageBox.Show("Updated Successfully!")
                Else
                    Dim ds As DialogResult = MessageBox.Show("Deleted Successfully")
                End If
                ' Clear runs only on success, so after a failure the selection and the typed text
                ' remain for another attempt.
                Clear()
            End If
        Catch ex As Exception
            Dim dre As DialogResult = MessageBox.Show(ex.Message)
        End Try
    End Sub
    Private Sub ListView1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListView1.SelectedIndexChanged

        If ListView1.SelectedItems.Count > 0 Then
            txt_Name.Text = ListView1.SelectedItems(0).Text
            txt_Add.Text = ListView1.SelectedItems(0).SubItems(1).Text
            ' A UID of 0 here would leave Ctrl+Delete disabled, because the key handler tests for
            ' it.
            UnitId = CInt(ListView1.SelectedItems(0).SubItems(2).Text)
            btn_Save.Text = "Edit"
        End If
    End Sub
    Private Sub Frm_UnitMaster_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        If e.Control And e.KeyCode = Keys.Delete Then
            ' In a single-line If, all three colon-separated statements run only when UnitId is
            ' non-zero, so the list reloads just after a delete attempt.
            If UnitId <> 0 Then SaveData(0) : FillListView() : Fill_ListView1()
        End If
    End Sub
    Private Sub Frm_UnitMaster_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        Me.StartPosition = FormStartPosition.CenterScreen
    End Sub
    Private Sub btn_Close_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Close.Click
        Me.Close()
    End Sub

End Class
