' Lets a user create, rename or delete chart-of-account entries in the Customize_BalanceSheet
' table for one year, through a remote data server. Before the form loads, the caller uses
' SendOption to pass the year, an optional preloaded table, a mode flag and a preselected parent.
' Load then fills the parent combo and the account list from the cached table dt. Double-clicking
' a listed account sets the shared UpdateAccount flag and OldAccountName, putting the form into
' edit mode; Save, validation and the Ctrl+Delete handler all read these. After each successful
' write, Account_Creation reloads dt from the server and rebuilds both lists, so duplicate checks
' see current data.
Imports System.Data.OleDb
Imports WebControl
Imports RemoteClass

Public Class frm_CreateAccount
    ''' <summary>
    ''' When True, Save runs an UPDATE keyed on OldAccountName instead of inserting, and Ctrl+Delete
    ''' is allowed. It is set by the caller or by a double-click, and cleared after an update or
    ''' delete.
    ''' </summary>
    Dim UpdateAccount As Boolean = False
    Dim _IFRSXBRLRemote As New RemoteServer
    ''' <summary>
    ''' Rows of Customize_BalanceSheet for the year Yr. Validation, the list, the parent combo and
    ''' the parent-selection handler all read it.
    ''' </summary>
    Dim dt As DataTable
    Dim Yr As Integer
    Dim Parent_Group As String
    ''' <summary>
    ''' Name of the account picked for editing. It is the WHERE key for update and delete, and it
    ''' lets an unchanged name pass the duplicate check.
    ''' </summary>
    Dim OldAccountName As String = ""
    ''' <summary>
    ''' Only its BalanceSheet table is read, to refuse deleting an account that is already used
    ''' there.
    ''' </summary>
    Dim AccountData As DataSet

    Private Sub btn_Save_Click(sender As Object, e As EventArgs) Handles btn_Save.Click
        If CheckValidation() = True Then
            If UpdateAccount = False Then
                'Create a new account.
                SaveAccount()
                ' The form stays in create mode and re-reads dt, so CheckAccount sees the new name.
                txt_AccName.Text = ""
                Account_Creation()
                Dim DR As DialogResult = MessageBox.Show("This Parent Account has been added. Do you want to add parent account again?", "XBRL", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                ' Yes keeps the emptied form open for another entry; No closes it.
                If DR = DialogResult.No Then
                    Me.Close()
                End If
            Else
                'Update existing account.
                UpdateExistingAccount()
                Dim DR As DialogResult = MessageBox.Show("Account updated successfully.")
                ' Clears every piece of edit-mode state set by the double-click handler, so the
                ' next Save inserts again.
                txt_AccName.Text = ""
                btn_Save.Text = "  Save"
                UpdateAccount = False
                lbl_Message.Visible = False
                Account_Creation()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Load Account Creation 
    ''' Enable disable control Combo 
    ''' </summary>
    Private Sub Account_Creation()
        ' Undoes the locking done by the double-click handler.
        cmb_ParentGroup.Enabled = True
        cmb_AccType.Enabled = True
        cmb_ItemType.Enabled = True
        cmb_ParentGroup.SelectedItem = cmb_ParentGroup.SelectedItem
        ' dt must be refreshed first, because both loaders below read it.
        Get_Parent_Group()
        Load_Lst_ChartOf()
        Load_Parent_Group()
    End Sub
    ''' <summary>
    ''' Receive data and options from the caller.
    ''' </summary>
    ''' <param name="_dt"></param>
    ''' <param name="_Updte"></param>
    ''' <param name="ParentGroup"></param>
    ''' <param name="_yyyy"></param>
    ''' <param name="ds"></param>
    Public Sub SendOption(_dt As DataTable, _Updte As Boolean, ParentGroup As String, _yyyy As Integer, ds As DataSet)
        ' Only stores state. It must run before the form is shown, because Load reads dt and
        ' Parent_Group.
        Me.StartPosition = FormStartPosition.CenterScreen
        lbl_Message.Visible = False
        dt = _dt
        UpdateAccount = _Updte
        Parent_Group = ParentGroup
        Yr = _yyyy
        AccountData = ds
    End Sub
    ''' <summary>
    ''' Get Data From DB.
    ''' </summary>
    Private Sub Get_Parent_Group()
        ' A fresh table replaces the cached one, so rows from any earlier load are dropped.
        dt = New DataTable
        ' The connection is initialised on every reload, on port 8080, with the same first
        ' argument that every other server call in this form uses.
        _IFRSXBRLRemote.InitialiseConn(App.AppSettings.ReportSubtitle, App.AppSettings.ReportFileName & App.AppSettings.InputFile, Application.StartupPath, 8080)
        If XBRL.Type = 0 Then
            'For LocalDB.
            _IFRSXBRLRemote.GetDataTable(App.AppSettings.ReportSubtitle, "Customize_BalanceSheet Where Year(Start_Dt)=" & Yr.ToString(), App.AppSettings.LastMessage, dt, "Customize_BalanceSheet")
        Else
            'For RemoteDB
            Dim Data As Byte() = _IFRSXBRLRemote.GetDataTableNew(App.AppSettings.ReportSubtitle, "Customize_BalanceSheet Where Year(Start_Dt)=" & Yr.ToString(), App.AppSettings.LastMessage)
            ' The remote path receives the table as a compressed byte array and decodes it here.
            dt = WebControlCS.DataSetCodec.DecompressDataTable(Data, 0)
        End If
    End Sub
    Private Function CheckAccount(Str As String) As Boolean
        ' Matches against the whole cached table, groups included, using the pattern built by
        ' ToLikeStr.
        If dt.Select("Account_Name like '" & App.SessionState.ToLikeStr(Str) & "'").Length > 0 Then
            Return True
        Else
            Return False
        End If
    End Function

    Private Function CheckValidation() As Boolean
        If Trim(txt_AccName.Text) = "" Then
            Dim dr As DialogResult = MessageBox.Show("Please add parent account name.", "XBRL", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return False
        ElseIf Trim(cmb_AccType.Text) = "" Then
            Dim dr As DialogResult = MessageBox.Show("Please add account type.", "XBRL", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return False
        ElseIf Trim(cmb_BalType.Text) = "" Then
            Dim dr As DialogResult = MessageBox.Show("Please add balance type.", "XBRL", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return False
        ElseIf Trim(cmb_ItemType.Text) = "" Then
            Dim dr As DialogResult = MessageBox.Show("Please add item type.", "XBRL", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return False
        ElseIf Trim(cmb_ParentGroup.Text) = "" Then
            Dim dr As DialogResult = MessageBox.Show("Please add parent account I.D.", "XBRL", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return False
        ElseIf CheckAccount(Trim(txt_AccName.Text)) = True And UpdateAccount = False Or CheckAccount(Trim(txt_AccName.Text)) = True And UpdateAccount = True And OldAccountName <> Trim(txt_AccName.Text) Then
            Dim dr As DialogResult = MessageBox.Show("Account is already exist.", "XBRL", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return False
        Else
            Return True
        End If
    End Function
    ''' <summary>
    ''' Load ListView.
    ''' </summary>
    Private Sub Load_Lst_ChartOf()
        Lst_Account.Items.Clear()
        Dim Itm As ListViewItem
        ' Is_ChartOfAccount is compared with the year, so only accounts flagged for Yr are listed;
        ' the Identifier filter leaves groups out.
        Dim rowArry() As DataRow = dt.Select("Is_ChartOfAccount='" & Yr.ToString() & "' AND Identifier='Account'")
        For Each RR As DataRow In rowArry
            Itm = New ListViewItem(CStr(App.SessionState.Clean(RR.Item("Account_Name"))))
            Itm.SubItems.Add(App.SessionState.Clean(RR.Item("Parent_Group")))
            Itm.SubItems.Add(App.SessionState.Clean(RR.Item("Identifier")))
            ' The Level column is kept in Tag as an integer; the visible columns are name, parent
            ' group and identifier.
            Itm.Tag = CInt(App.SessionState.Clean(RR.Item("Level")))
            Lst_Account.Items.Add(Itm)
        Next
    End Sub
    ''' <summary>
    ''' Load Parent Group.
    ''' </summary>
    Private Sub Load_Parent_Group()
        cmb_ParentGroup.Items.Clear()
        ' Index 0 is the placeholder for a top-level account; Save and Update store an empty
        ' Parent_Group when it is selected.
        Dim index As Integer = cmb_ParentGroup.Items.Add("Parent Account")
        ' The year's groups follow the placeholder, sorted by name.
        Dim rowArry() As DataRow = dt.Select("Identifier='Group' AND Is_ChartOfAccount=" & Yr.ToString(), "Account_Name")
        For Each RR As DataRow In rowArry
            Dim i As Integer = cmb_ParentGroup.Items.Add(CStr(RR.Item("Account_Name")))
        Next
    End Sub

    Private Sub SaveAccount()
        Dim cmd As OleDbCommand = New OleDbCommand()
        ' OleDb parameters bind by position to the ? marks, so the AddWithValue order must match
        ' the column order in the INSERT text.
        Dim AcName As OleDbParameter = cmd.Parameters.AddWithValue("Account_Name", Trim(txt_AccName.Text))
        Dim parentGroup As OleDbParameter = cmd.Parameters.AddWithValue("Parent_Group", IIf(cmb_ParentGroup.SelectedIndex = 0, "", Trim(cmb_ParentGroup.Text)))
        Dim AccType As OleDbParameter = cmd.Parameters.AddWithValue("Account_Type", Trim(cmb_AccType.Text))
        Dim BalType As OleDbParameter = cmd.Parameters.AddWithValue("Balance_Type", Trim(cmb_BalType.Text))
        ' Any item type whose text contains STRING, in any case, is stored as "String"; everything
        ' else is stored as "Decimal". For example, "string" gives String and "Number" gives
        ' Decimal.
        Dim ItemType As OleDbParameter = cmd.Parameters.AddWithValue("Item_Type", IIf(UCase(Trim(cmb_ItemType.Text)).Contains("STRING"), "String", "Decimal"))
        Dim Need_Group As OleDbParameter = cmd.Parameters.AddWithValue("Start_Dt", 0)
        Dim ForEveryYear_Comments As OleDbParameter = cmd.Parameters.AddWithValue("End_Dt", 0)
        Dim ConsolidationType As OleDbParameter = cmd.Parameters.AddWithValue("Is_MasterData", 0)

        cmd.CommandText = "INSERT INTO Customize_BalanceSheet (Account_Name, Parent_Group, Account_Type, Balance_Type, Item_Type, Start_Dt, End_Dt, Is_MasterData) VALUES (?, ?, ?, ?, ?, ?, ?, ?)"
        ' Inserts 11 rows that differ only in Start_Dt: the integer value of DefaultNumberFormat
        ' plus 0 to 10. A base of 2020 gives rows 2020 through 2030.
        For g As Integer = 0 To 10
            cmd.Parameters("Start_Dt").Value = CInt(App.AppSettings.DefaultNumberFormat) + g
            ' Each insert is expected to affect exactly one row. Any other count shows the server
            ' message, and the loop still goes on to the next row.
            If Not (_IFRSXBRLRemote.ExecuteNonQueryNew(App.AppSettings.ReportSubtitle, cmd.CommandText, App.AppSettings.LastMessage, App.SessionState.GetData(cmd)) = 1) Then
                Dim dr As DialogResult = MessageBox.Show(App.AppSettings.LastMessage)
            End If
        Next
    End Sub

    Private Sub UpdateExistingAccount()
        Dim cmd As OleDbCommand = New OleDbCommand()

        Dim AcName As OleDbParameter = cmd.Parameters.AddWithValue("Account_Name", Trim(txt_AccName.Text))
        Dim parentGroup As OleDbParameter = cmd.Parameters.AddWithValue("Parent_Group", IIf(cmb_ParentGroup.SelectedIndex = 0, "", Trim(cmb_ParentGroup.Text)))
        Dim AccType As OleDbParameter = cmd.Parameters.AddWithValue("Account_Type", Trim(cmb_AccType.Text))
        Dim BalType As OleDbParameter = cmd.Parameters.AddWithValue("Balance_Type", Trim(cmb_BalType.Text))
        Dim ItemType As OleDbParameter = cmd.Parameters.AddWithValue("Item_Type", IIf(UCase(Trim(cmb_ItemType.Text)).Contains("STRING"), "String", "Decimal"))
        Dim ForEveryYear_Comments As OleDbParameter = cmd.Parameters.AddWithValue("End_Dt", 0)
        Dim MasterData As OleDbParameter = cmd.Parameters.AddWithValue("Is_MasterData", 0)
        ' Added last because it fills the ? in the WHERE clause, which comes after the seven SET
        ' values.
        Dim OldName As OleDbParameter = cmd.Parameters.AddWithValue("Old_Account_Name", OldAccountName)

        ' Start_Dt is left alone, and the WHERE matches every row with the old name, so all
        ' Start_Dt rows of the account change together.
        cmd.CommandText = "UPDATE Customize_BalanceSheet SET Account_Name=?, Parent_Group=?, Account_Type=?, Balance_Type=?, Item_Type=?, End_Dt=?, Is_MasterData=? WHERE Account_Name=?"
        ' A count of no affected rows shows the server message.
        If Not (_IFRSXBRLRemote.ExecuteNonQueryNew(App.AppSettings.ReportSubtitle, cmd.CommandText, App.AppSettings.LastMessage, App.SessionState.GetData(cmd)) > 0) Then
            Dim dr As DialogResult = MessageBox.Show(App.AppSettings.LastMessage)
        End If

        ' Reuses the same parameters, so a rename is applied to the income statement table as
        ' well. An account may have no rows there, so only a failure (a server message) is shown.
        cmd.CommandText = "UPDATE Customize_IncomeStatement SET Account_Name=?, Parent_Group=?, Account_Type=?, Balance_Type=?, Item_Type=?, End_Dt=?, Is_MasterData=? WHERE Account_Name=?"
        Dim incomeRows As Object = _IFRSXBRLRemote.ExecuteNonQueryNew(App.AppSettings.ReportSubtitle, cmd.CommandText, App.AppSettings.LastMessage, App.SessionState.GetData(cmd))
        If App.AppSettings.LastMessage <> "" Then
            Dim dr As DialogResult = MessageBox.Show(App.AppSettings.LastMessage)
        End If
    End Sub

    Private Sub cmb_ParentGroup_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmb_ParentGroup.SelectedIndexChanged
        If cmb_ParentGroup.Text = "Parent Account" Then
            cmb_BalType.Enabled = True
            cmb_ItemType.Enabled = True
        Else
            ' Attributes are taken from the first row whose name matches the chosen group.
            Dim rows() As DataRow = dt.Select("Account_Name like '" & App.SessionState.ToLikeStr(cmb_ParentGroup.Text) & "'")
            If rows.Length = 0 Then
                ' With no matching row, the balance and item type combos keep their current state.
                Exit Sub
            End If
            Dim tmp_dr As DataRow = rows(0)
            ' A child account takes its group's balance type and item type, so those combos are
            ' filled from the group row and locked.
            cmb_BalType.Enabled = False
            cmb_ItemType.Enabled = False
            cmb_BalType.Text = App.SessionState.Clean(tmp_dr.Item("Balance_Type"))
            ' Index 0 is treated as Decimal and index 1 as any other type, so the item type combo
            ' must keep Decimal first.
            If tmp_dr.Item("Item_Type") = "Decimal" Then
                cmb_ItemType.SelectedIndex = 0
            Else
                cmb_ItemType.SelectedIndex = 1
            End If
        End If
    End Sub
    Private Function CheckAccount_s(Str As String) As Boolean
        ' Looks in the caller's BalanceSheet table, not in dt; a match means the account is in
        ' use.
        If AccountData.Tables("BalanceSheet").Select("Account_Name like '" & App.SessionState.ToLikeStr(Str.Trim()) & "'").Length > 0 Then
            Return True
        Else
            Return False
        End If
    End Function

    Private Sub txt_AccName_KeyDown(sender As Object, e As KeyEventArgs) Handles MyBase.KeyDown
        ' Ctrl+Delete acts only in edit mode, and it removes the account named in OldAccountName,
        ' not the text currently typed.
        If e.Control And e.KeyCode = Keys.Delete Then
            If UpdateAccount = True Then
                If Not CheckAccount_s(OldAccountName) Then
                    Dim cmd As OleDbCommand = New OleDbCommand()
                    Dim AcName As OleDbParameter = cmd.Parameters.AddWithValue("Account_Name", OldAccountName)
                    Dim strQuery As String = "DELETE FROM Customize_BalanceSheet WHERE Account_Name=?"
                    ' The form resets only when the server reports deleted rows; only
                    ' Customize_BalanceSheet is touched.
                    If _IFRSXBRLRemote.ExecuteNonQueryNew(App.AppSettings.ReportSubtitle, strQuery, App.AppSettings.LastMessage, App.SessionState.GetData(cmd)) > 0 Then
                        Dim dr As DialogResult = MessageBox.Show("Account deleted successfully.")
                        txt_AccName.Text = ""
                        btn_Save.Text = "  Save"
                        UpdateAccount = False
                        lbl_Message.Visible = False
                        Account_Creation()
                    Else
                        Dim dr As DialogResult = MessageBox.Show(App.AppSettings.LastMessage)
                    End If
                Else
                    Dim dr As DialogResult = MessageBox.Show("This account has already been used in Balance Sheet.")
                End If
            End If
        End If
    End Sub

    Private Sub frm_CreateAccount_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.StartPosition = FormStartPosition.CenterScreen
        ' A table passed through SendOption is reused; the server is queried only when none was
        ' given.
        If dt Is Nothing Then
            Get_Parent_Group()
        End If
        Load_Parent_Group()
        Load_Lst_ChartOf()
        ' An unset Parent_Group is Nothing, which VB compares as equal to "", so no item is
        ' preselected in that case.
        If Parent_Group <> "" Then
            cmb_ParentGroup.SelectedItem = Parent_Group
        End If
    End Sub

    Private Sub Lst_Account_MouseDoubleClick(sender As Object, e As MouseEventArgs) Handles Lst_Account.MouseDoubleClick
        If Lst_Account.SelectedItems.Count > 0 Then
            txt_AccName.Text = Lst_Account.SelectedItems(0).Text
            ' Scans all cached rows and stops at the first exact name match to fill the account
            ' type.
            For Each RR As DataRow In dt.Rows
                If App.SessionState.Clean(RR.Item("Account_Name")) = Lst_Account.SelectedItems(0).Text Then
                    cmb_AccType.SelectedItem = App.SessionState.Clean(RR.Item("Account_Type"))
                    Exit For
                End If
            Next
            ' An empty parent column means a top-level account, which is shown as the placeholder
            ' item.
            If Trim(Lst_Account.SelectedItems(0).SubItems(1).Text) = "" Then
                cmb_ParentGroup.SelectedItem = "Parent Account"
            Else
                cmb_ParentGroup.SelectedItem = Lst_Account.SelectedItems(0).SubItems(1).Text
            End If
            ' These stay locked until Account_Creation re-enables them after an update or delete.
            cmb_ParentGroup.Enabled = False
            cmb_AccType.Enabled = False
            cmb_ItemType.Enabled = False
            btn_Save.Text = "Update"
            UpdateAccount = True
            ' Kept so that validation, update and delete can find the row under its old name even
            ' after the text box is edited.
            OldAccountName = Lst_Account.SelectedItems(0).Text
            lbl_Message.Visible = False
        End If
    End Sub

    Private Sub btn_Close_Click(sender As Object, e As EventArgs) Handles btn_Close.Click
        Me.Close()
    End Sub
End Class
