' Lists companies fetched from a remote server and, when one is picked, loads its tag table into
' another form. SendOption is the entry point: Form_Load fills ds_TempAdrs through RmtSvr, then
' fillListView builds the rows from it. Selecting a row passes that row's third column to the
' fillListView overload. The overload reconnects RmtSvr with that value, hands the result to
' FormRegistry.TagTrialForm and closes the form.
Imports App

Public Class Frm_ConCompSelector2

    Dim ds_AdrsData As System.Data.DataSet
    Dim ds_Country As System.Data.DataSet

    Dim ds_Map As System.Data.DataSet
    Dim oleDBConn As OleDbConnection
    Dim oleDbComm As OleDbCommand
    Dim oleDbDataAdp As OleDbDataAdapter
    Dim fsize As Integer = 11
    Dim ds_TempAdrs As System.Data.DataSet
    ''' <summary>
    ''' Set to True by Form_Load only when the fetched table has rows.
    ''' </summary>
    Dim bln_AmbigQ As Boolean = False

    ''' <summary>
    ''' Shared by both loads; each load calls InitialiseConn again before fetching.
    ''' </summary>
    Dim RmtSvr As New RemoteClass.RemoteServer
    Dim IdustryTypeDTCnt As Integer = 0


    ''' <summary>
    ''' Form_Load must run first, because fillListView reads ds_TempAdrs.
    ''' </summary>
    Public Sub SendOption()
        MyBase.StartPosition = FormStartPosition.CenterScreen
        Form_Load()
        fillListView()
    End Sub
    Private Sub Form_Load()

        Try
            ds_TempAdrs = New DataSet

            RmtSvr.InitialiseConn(AppSettings.Connection, AppSettings.ConnectionString & AppSettings.CompanyId & "", AppPaths2.GetConnectionInfo(), 60)
            RmtSvr.GetDataSet(AppSettings.Connection, "", AppSettings.ConnectionStatus, ds_TempAdrs, "DS_ConComp")

            If ds_TempAdrs.Tables("DS_ConComp").Select("").Length > 0 Then
                bln_AmbigQ = True
            End If

        Catch ex As Exception
            ' On failure ds_TempAdrs stays an empty DataSet, so fillListView stops at its table
            ' check.
            MessageBox.Show(ex.Message)
        End Try
    End Sub
    Private Sub fillListView()

        ListView1.Items.Clear()

        Dim lvd_Item As ListViewItem


        If Not AppSettings.SourcePath.ToUpper().Contains("") Then


            ' The third column (SubItems index 2) holds CompanyId, which becomes the connection
            ' suffix when this row is selected.
            lvd_Item = New ListViewItem(AppSettings.Version)
            'clm_id,clm_UnitName,clm_UnitAddress
            Dim lta_Addr As ListViewItem.ListViewSubItem = lvd_Item.SubItems.Add("")
            Dim lta_UnitName As ListViewItem.ListViewSubItem = lvd_Item.SubItems.Add(AppSettings.CompanyId & "")
            ListView1.Items.Add(lvd_Item)

        End If


        If ds_TempAdrs Is Nothing OrElse ds_TempAdrs.Tables("DS_ConComp") Is Nothing Then Exit Sub

        For Each drw As DataRow In ds_TempAdrs.Tables("DS_ConComp").Select("")

            ' Skips the row whose composed name equals SourcePath, comparing in upper case.
            If AppSettings.SourcePath.ToUpper() <> CStr("" & CStr(AppSettings.CompanyName2) & "" & drw.Item("sub_jit_cd") & "").ToUpper() Then

                lvd_Item = New ListViewItem(CStr(drw.Item("sub_jit_cd")))
                'clm_id,clm_UnitName,clm_UnitAddress

                Dim lta_UnitName As ListViewItem.ListViewSubItem = lvd_Item.SubItems.Add("")
                ' Third column, read back by ListView1_SelectedIndexChanged.
                lvd_Item.SubItems.Add("" & CStr(AppSettings.CompanyName2) & "" & drw.Item("sub_jit_cd") & "")
                ListView1.Items.Add(lvd_Item)

            End If

        Next

    End Sub
    Private Sub fillListView(CategoryValue As String)

        Dim myDataTable As New DataTable
        ' Cleared first, so an empty lookup leaves the target form with Nothing.
        FormRegistry.TagTrialForm.dt_AutTagFromBranch = Nothing
        RmtSvr.InitialiseConn(AppSettings.Connection, AppSettings.ConnectionString & CategoryValue, AppPaths2.GetConnectionInfo(), 60)
        RmtSvr.GetDataTable(AppSettings.Connection, "", AppSettings.ConnectionStatus, myDataTable, "Tagidenf")
        Dim p_Array As DataRow() = myDataTable.Select("")
        ' With no rows, a message is shown and the form stays open for another choice.
        If p_Array.Length = 0 Then
            Dim dsg = MessageBox.Show("科目タグが見つかりません。")
            Return
        End If
        ' A copy is stored, so the table does not depend on myDataTable after this form closes.
        FormRegistry.TagTrialForm.dt_AutTagFromBranch = myDataTable.Copy()
        Me.Close()

    End Sub
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click

        Me.Close()

    End Sub

    Private Sub Frm_ConCompSelector2_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.StartPosition = FormStartPosition.CenterScreen
    End Sub

    Private Sub ListView1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ListView1.SelectedIndexChanged
        If ListView1.SelectedItems.Count > 0 Then
            fillListView(CStr(ListView1.SelectedItems.Item(0).SubItems(2).Text))
        End If
    End Sub
End Class
