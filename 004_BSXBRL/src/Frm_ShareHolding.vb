' Lets the user enter shareholding amounts for one account in either the current or the previous
' year, and saves them as a row in EZP_Group. At load, the account list (ds_Data) and the saved
' amounts (ds_RsName) are each fetched through the remote server. Picking a year sets org_id and
' rebuilds the account list for that year. Picking an account fills the amount boxes from the
' saved rows. Save inserts or updates depending on whether a saved row exists, then reloads
' ds_RsName so the next save sees the new row.
Imports System.Data.OleDb

Public Class Frm_ShareHolding
    ''' <summary>
    ''' Organisation id of the chosen year, set only by FillDataAsYear; it stays 0 until "Current
    ''' Year" or "Previous Year" is picked, and it filters and keys every saved row.
    ''' </summary>
    Dim org_id As Integer = 0
    ''' <summary>
    ''' Saved amounts in table EZC_NO_RPT_FORM_MAP; funGetRsName replaces it with a new DataSet
    ''' after each save.
    ''' </summary>
    Dim ds_RsName As DataSet
    ''' <summary>
    ''' Account list in table EZP_Group, fetched once at load and filtered by year in
    ''' FillDataAsYear.
    ''' </summary>
    Dim ds_Data As DataSet
    Dim rmt As New RemoteClass.RemoteServer

    Private Sub Frm_Ratio_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Me.Dispose(True)
    End Sub

    Private Sub Frm_ShareHolding_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        cmb_Year.SelectedIndex = 0
        fillDropDown()
        funGetRsName()
    End Sub

    Private Sub UpdateData()
        Dim cmdSave As OleDbCommand = New OleDbCommand()
        Dim strQuery As String = "Update EZP_Group set Account_ID = @Account_ID, holding=@holding, Ultimate=@Ultimate, Sub_Holding=@Sub_Holding, Sub_Ultimate=@Sub_Ultimate, AsOfHolding=@AsOfHolding, AsOfUltimate=@AsOfUltimate, Grand_Total=@Grand_Total where Account_ID=" & Val(cmb_Type.ItemData(cmb_Type.SelectedIndex)) & " and Org_Id=@Org_Id"

        ' Each text box goes through Val, so a blank box sends 0 and "12abc" sends 12; parameters
        ' are added in the order their placeholders appear in the query text, so keep both in step
        ' when adding a column.
        Dim AccountID As OleDbParameter = cmdSave.Parameters.AddWithValue("@Account_ID", cmb_Type.ItemData(cmb_Type.SelectedIndex))
        Dim Holding As OleDbParameter = cmdSave.Parameters.AddWithValue("@holding", Val(txt_holding.Text))
        Dim Ultimate As OleDbParameter = cmdSave.Parameters.AddWithValue("Ultimate", Val(txt_Ultimate.Text))
        Dim SubHolding As OleDbParameter = cmdSave.Parameters.AddWithValue("Sub_Holding", Val(txt_SubOfHolding.Text))
        Dim SubUltimate As OleDbParameter = cmdSave.Parameters.AddWithValue("Sub_Ultimate", Val(txt_SubOfUltimate.Text))
        Dim AsOfHolding As OleDbParameter = cmdSave.Parameters.AddWithValue("AsOfHolding", Val(txt_AsOfHolding.Text))
        Dim AsOfUltimate As OleDbParameter = cmdSave.Parameters.AddWithValue("AsOfUltimate", Val(txt_AsOfUltimate.Text))
        Dim Total As OleDbParameter = cmdSave.Parameters.AddWithValue("Total", Val(txt_Total.Text))
        Dim inst As OleDbParameter = cmdSave.Parameters.AddWithValue("@Org_Id", org_id)

        ' A save counts as successful only when exactly one row is affected and ConnectionStatus
        ' is blank after the call; anything else shows ConnectionStatus as the message.
        If rmt.ExecuteNonQueryNew(Connection, strQuery, ConnectionStatus, SessionState.SerializeParameters(cmdSave)) = 1 And Trim(ConnectionStatus) = "" Then
            Dim stat = MessageBox.Show("Record saved successfully.")
            Exit Sub
        End If
        Dim message = MessageBox.Show(ConnectionStatus)
    End Sub

    Private Sub InsertData()
        Dim cmdSave As OleDbCommand = New OleDbCommand()
        Dim strQuery As String = "Insert Into EZP_Group(Account_ID, Holding, Ultimate, Sub_Holding, Sub_Ultimate, AsOfHolding, AsOfUltimate, Grand_Total, Org_Id) Values(@Account_ID, @holding, @Ultimate, @Sub_Holding, @Sub_Ultimate, @AsOfHolding, @AsOfUltimate, @Grand_Total, @Org_Id)"

        ' Same parameter set and order as UpdateData, here filling a new row that carries the
        ' account id and org_id.
        Dim AccountID As OleDbParameter = cmdSave.Parameters.AddWithValue("@Account_ID", cmb_Type.ItemData(cmb_Type.SelectedIndex))
        Dim Holding As OleDbParameter = cmdSave.Parameters.AddWithValue("@holding", Val(txt_holding.Text))
        Dim Ultimate As OleDbParameter = cmdSave.Parameters.AddWithValue("Ultimate", Val(txt_Ultimate.Text))
        Dim SubHolding As OleDbParameter = cmdSave.Parameters.AddWithValue("Sub_Holding", Val(txt_SubOfHolding.Text))
        Dim SubUltimate As OleDbParameter = cmdSave.Parameters.AddWithValue("Sub_Ultimate", Val(txt_SubOfUltimate.Text))
        Dim AsOfHolding As OleDbParameter = cmdSave.Parameters.AddWithValue("AsOfHolding", Val(txt_AsOfHolding.Text))
        Dim AsOfUltimate As OleDbParameter = cmdSave.Parameters.AddWithValue("AsOfUltimate", Val(txt_AsOfUltimate.Text))
        Dim Total As OleDbParameter = cmdSave.Parameters.AddWithValue("Total", Val(txt_Total.Text))
        Dim inst As OleDbParameter = cmdSave.Parameters.AddWithValue("@Org_Id", org_id)

        If rmt.ExecuteNonQueryNew(Connection, strQuery, ConnectionStatus, SessionState.SerializeParameters(cmdSave)) = 1 And Trim(ConnectionStatus) = "" Then
            Dim stat = MessageBox.Show("Record saved successfully.")
            Exit Sub
        End If
        Dim message = MessageBox.Show(ConnectionStatus)
    End Sub

    Private Sub btn_Save_Click(sender As Object, e As EventArgs) Handles btn_Save.Click
        If cmb_Type.Text = "" Or Len(Trim(cmb_Type.Text)) = 0 Then
            Dim msg = MessageBox.Show("Particulars is empty")
            Dim fin = cmb_Type.Focus()
            Exit Sub
        End If
        ' Account_Id and Org_Id are matched as quoted text against the saved rows; with no match
        ' for this account and year the row is inserted, otherwise it is updated.
        If ds_RsName.Tables("EZC_NO_RPT_FORM_MAP").Select("Account_Id='" & cmb_Type.ItemData(cmb_Type.SelectedIndex) & "' and Org_Id='" & CStr(org_id) & "'").Length = 0 Then
            InsertData()
        Else
            UpdateData()
        End If
        SaveFlag = True
        ' Reloading makes a second save of the same account take the update path instead of
        ' inserting again.
        funGetRsName()
    End Sub

    Private Sub fillDropDown()
        ' The database path is LogPath, a backslash, then CompanyId with ".mdb"; "BSX" is put in
        ' front of it before it goes to InitialiseConn.
        Dim strPath As String = LogPath & "\" & CompanyId & ".mdb"
        Dim cpy_db_str As Object = "BSX" & strPath
        ds_Data = New DataSet
        Dim cmd As String = "EZP_SELECT_SHAREHOLDING"
        rmt.InitialiseConn(Connection, CStr(cpy_db_str), Application.StartupPath, 0)
        rmt.GetDataSet(Connection, cmd, ConnectionStatus, ds_Data, "EZP_Group")
    End Sub

    Private Sub cmb_Year_SelectedValueChanged(sender As Object, e As EventArgs) Handles cmb_Year.SelectedValueChanged
        FillDataAsYear()
    End Sub

    Private Sub FillDataAsYear()
        Try
            Dim relt As Integer = 0
            ' "Current Year" takes its id from Original and "Previous Year" from Current; any
            ' other text empties the account list and leaves org_id unchanged.
            If Trim(cmb_Year.Text) = "Current Year" Then
                org_id = CInt(Original)
            ElseIf Trim(cmb_Year.Text) = "Previous Year" Then
                org_id = CInt(Current)
            Else
                cmb_Type.Items.Clear()
                cmb_Type.Items.Clear()
                cmb_Type.ItemData.Clear()
                Exit Sub
            End If
            Dim RpYear As String = "Shareholding"
            cmb_Type.Items.Clear()
            cmb_Type.ItemData.Clear()

            If ds_Data.Tables.Count > 0 Then
                If ds_Data.Tables("EZP_Group").Rows.Count > 0 Then
                    ' Only accounts whose Year column equals org_id are listed; for Account_ID 7
                    ' named Equity the item text is "Shareholding7,Equity".
                    For Each dr As DataRow In ds_Data.Tables("EZP_Group").Select("Year = '" & CStr(org_id) & "'")
                        Dim rowCount As Integer = cmb_Type.Items.Add(RpYear & CStr(dr("Account_ID")) & "," & dr("Name") & "")
                        ' ItemData gets the id at the same index as the item, which is how the
                        ' Save and selection handlers turn SelectedIndex back into an account id.
                        Dim itmid As Integer = cmb_Type.ItemData.Add(dr("Account_Id"))
                        relt = relt + 1
                    Next
                End If
            End If
        Catch ex As Exception
        End Try
    End Sub

    Private Sub funGrandTotal()
        ' Sums the six amount boxes, with blank boxes counting as 0: entries of 10, 2.5 and four
        ' blanks give "12.5". The total box itself is not read.
        txt_Total.Text = CStr(Val(txt_AsOfHolding.Text) + Val(txt_AsOfUltimate.Text) + Val(txt_holding.Text) + Val(txt_SubOfHolding.Text) + Val(txt_SubOfUltimate.Text) + Val(txt_Ultimate.Text))
    End Sub

    ''' <summary>
    ''' One handler serves all six amount boxes, so leaving any of them refreshes the total.
    ''' </summary>
    Private Sub txt_holding_Leave(sender As Object, e As EventArgs) Handles txt_holding.Leave, txt_AsOfHolding.Leave, txt_AsOfUltimate.Leave, txt_SubOfHolding.Leave, txt_SubOfUltimate.Leave, txt_Ultimate.Leave
        funGrandTotal()
    End Sub

    Private Sub btn_ClearAll_Click(sender As Object, e As EventArgs) Handles btn_ClearAll.Click
        ClearDataControl()
    End Sub

    Private Sub btn_Close_Click(sender As Object, e As EventArgs) Handles btn_Close.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Only resets the box backgrounds to light gray; the text is cleared separately by
    ''' ClearDataControl.
    ''' </summary>
    Private Sub ClearTextBox()
        txt_AsOfHolding.BackColor = Color.LightGray
        txt_AsOfUltimate.BackColor = Color.LightGray
        txt_holding.BackColor = Color.LightGray
        txt_SubOfHolding.BackColor = Color.LightGray
        txt_SubOfUltimate.BackColor = Color.LightGray
        txt_Ultimate.BackColor = Color.LightGray
        txt_Total.BackColor = Color.LightGray
    End Sub

    ''' <summary>
    ''' Clears the six inputs and the grand total, so a cleared form saves no earlier total.
    ''' </summary>
    Private Sub ClearDataControl()
        txt_AsOfHolding.Text = ""
        txt_AsOfUltimate.Text = ""
        txt_holding.Text = ""
        txt_SubOfHolding.Text = ""
        txt_SubOfUltimate.Text = ""
        txt_Ultimate.Text = ""
        txt_Total.Text = ""
    End Sub

    Private Sub cmb_Type_SelectedValueChanged(sender As Object, e As EventArgs) Handles cmb_Type.SelectedValueChanged
        ' Blank or whitespace-only selections are ignored, and the amount group stays as it was.
        If Not (cmb_Type.Text = "" Or Len(Trim(cmb_Type.Text)) = 0) Then
            GroupBox1.Enabled = True
            ClearTextBox()
            ' Takes the first EZP_Group row for the id and needs one to exist, which holds because
            ' the list items are built from that table.
            Dim acc_discr As String = CStr(ds_Data.Tables("EZP_Group").Select("Account_Id=" & cmb_Type.ItemData(cmb_Type.SelectedIndex) & "")(0)("Name"))

            Label11.Text = acc_discr & ""
            If ds_RsName.Tables.Count > 0 Then
                ' Uses the same account and org_id match as Save, so the boxes show exactly the
                ' row that Save would update.
                If ds_RsName.Tables("EZC_NO_RPT_FORM_MAP").Select("Account_Id='" & cmb_Type.ItemData(cmb_Type.SelectedIndex) & "' and Org_Id='" & CStr(org_id) & "'").Length > 0 Then
                    Dim dtrows As DataRow() = ds_RsName.Tables("EZC_NO_RPT_FORM_MAP").Select("Account_Id='" & cmb_Type.ItemData(cmb_Type.SelectedIndex) & "' and Org_Id='" & CStr(org_id) & "'")

                    For Each dr As DataRow In dtrows
                        ' Convert.ToString turns a null column into "", and Val then makes it 0;
                        ' if several rows match, the last one's values remain.
                        txt_AsOfHolding.Text = CStr(Val(Convert.ToString(dr("AsOfHolding"))))
                        txt_AsOfUltimate.Text = CStr(Val(Convert.ToString(dr("AsOfUltimate"))))
                        txt_holding.Text = CStr(Val(Convert.ToString(dr("holding"))))
                        txt_SubOfHolding.Text = CStr(Val(Convert.ToString(dr("Sub_Holding"))))
                        txt_SubOfUltimate.Text = CStr(Val(Convert.ToString(dr("Sub_Ultimate"))))
                        ' The total is loaded from the saved row's Total column rather than being
                        ' recomputed from the six boxes.
                        txt_Total.Text = CStr(Val(Convert.ToString(dr("Total"))))
                        txt_Ultimate.Text = CStr(Val(Convert.ToString(dr("Ultimate"))))
                    Next
                Else
                    ' With no saved row for this account and year, the boxes are emptied, so stale
                    ' values from the previous account are not saved under this one.
                    ClearDataControl()
                End If
            Else
                ClearDataControl()
            End If
        End If
    End Sub

    Private Sub funGetRsName()
        ' Uses the same path and connection setup as fillDropDown, but runs
        ' EZP_SELECT_NEW_SHAREHOLDING into a fresh DataSet, so the rows from earlier loads are
        ' discarded.
        Dim strPath As String = LogPath & "\" & CompanyId & ".mdb"
        Dim cpy_db_str As Object = "BSX" & strPath
        ds_RsName = New DataSet
        Dim cmd As String = "EZP_SELECT_NEW_SHAREHOLDING"
        rmt.InitialiseConn(Connection, CStr(cpy_db_str), Application.StartupPath, 0)
        rmt.GetDataSet(Connection, cmd, ConnectionStatus, ds_RsName, "EZC_NO_RPT_FORM_MAP")
    End Sub
End Class
