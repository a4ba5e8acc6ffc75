' Loads pending data from the remote server when the form opens and lists the Issues rows whose
' combUser is '2', showing title and description and tagging each item with its AuditTrail value.
' Checking an item puts "Remove" in its third column. Saving runs the update statement once per
' listed item, sending 0 for checked items and 1 for unchecked ones along with the item's tag. It
' shows an error for each failed update, or one success message if none failed.
Imports System.Data.OleDb
Imports App

Public Class frm_PendingIssuesAll
    Dim PendingDataSet As DataSet
    Dim RS As New RemoteClass.RemoteServer

    Private Sub GetPendingData()
        ' The connection is initialised before the dataset is requested, and both calls share the
        ' class-level Connection and ConnectionStatus.
        RS.InitialiseConn(Connection, ConnectionString & SourcePath, AppPaths2.GetServerAddress(), 2)
        PendingDataSet = RS.GetPendingDataSet(Connection, ConnectionStatus)
    End Sub

    Private Sub btn_Close_Click(sender As Object, e As EventArgs) Handles btn_Close.Click
        Me.Close()
    End Sub

    Private Sub FillIssueList()
        Dim lstItem As New ListViewItem
        Dim lstSubItem As ListViewItem.ListViewSubItem
        lst_Issues.Items.Clear()
        Dim IssuesRows() As DataRow
        IssuesRows = PendingDataSet.Tables("Issues").Select("combUser='2'")
        For i As Integer = 0 To IssuesRows.Length - 1
            lstItem = New ListViewItem(CStr(Clean(IssuesRows(i).Item("Issue Title"))))
            lstSubItem = lstItem.SubItems.Add(Clean(IssuesRows(i).Item("Description")))
            ' This empty third column must exist because the ItemChecked handler writes to
            ' SubItems(2).
            lstSubItem = lstItem.SubItems.Add("")
            ' SaveIssues reads this tag back as the issue ID parameter.
            lstItem.Tag = CInt(Clean(IssuesRows(i).Item("AuditTrail")))
            lstItem = lst_Issues.Items.Add(lstItem)
        Next
        WebControlCS.UtilHelper.SetLVRowColors(lst_Issues)
    End Sub

    Private Sub frm_PendingIssuesAll_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles MyBase.KeyDown
        If e.KeyCode = Keys.Space Then
            btn_Close_Click(Nothing, Nothing)
        End If
    End Sub

    Private Sub frm_PendingIssuesAll_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        GetPendingData()
        FillIssueList()
    End Sub

    Private Sub lst_GRIClass_ItemChecked(ByVal sender As Object, ByVal e As ItemCheckedEventArgs) Handles lst_Issues.ItemChecked
        If e.Item.Checked = True Then
            e.Item.SubItems(2).Text = "Remove"
        Else
            e.Item.SubItems(2).Text = ""
        End If
    End Sub

    Private Sub SaveIssues()
        Dim lststr As String = ""
        Dim comm As New OleDbCommand
        Dim newparam As OleDbParameter
        ' OleDb parameters bind by position, so the order AUDITTRAILID then IssueIDPARAM must
        ' match the placeholders in the update statement. The initial values are overwritten for
        ' each item.
        newparam = comm.Parameters.AddWithValue("AUDITTRAILID", 1)

        Dim IsssueIDParam As OleDbParameter
        IsssueIDParam = comm.Parameters.AddWithValue("IssueIDPARAM", 1)

        lststr = SQL.UPDATEPENDINGISSUE
        Dim resultState As Integer = 1
        Dim allSaved As Boolean = True
        For Each lstitm As ListViewItem In lst_Issues.Items
            ' For example, a checked item tagged 42 sends 0 and 42.
            comm.Parameters("AUDITTRAILID").Value = IIf(lstitm.Checked = True, 0, 1)
            comm.Parameters("IssueIDPARAM").Value = Val(lstitm.Tag)
            resultState = RS.ExecuteNonQueryNew(Connection, lststr, ConnectionStatus, oledbtoarray(comm))
            ' An update counts as successful only if ConnectionStatus is empty and the result is
            ' nonzero. The loop continues after a failure.
            If Not (CStr(ConnectionStatus) = "" And resultState <> 0) Then
                Dim result As DialogResult = MessageBox.Show("Error while updating the record. " & ConnectionStatus)
                allSaved = False
            End If
        Next
        If allSaved Then
            Dim result1 As DialogResult = MessageBox.Show("Update Successful.")
        End If
    End Sub

    Private Sub btn_Save_Click(sender As Object, e As EventArgs) Handles btn_Save.Click
        SaveIssues()
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        FormRegistry.MainForm.flg_Gen = True
        Me.Close()
        FormRegistry.MainForm.GenerateToolStripMenuItem_Click(Nothing, Nothing)
    End Sub
End Class
