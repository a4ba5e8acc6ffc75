' Lets the user pick which database a session opens: the company itself or one of its non-deleted
' Tbl_Tax entries. It then points the remote connection at that database and loads company
' settings. SendOption must run before the form loads, because it calls Fill_CompList, which sets
' para_IsBranch, and only then fills the list through Fill_Addresslist. On load with no branch
' rows, the form picks the company directly, runs Update_Tax and closes. Otherwise the user
' chooses a row by double-click or Enter, which sets SourcePath, Edition and the main window
' title, runs a remote database update chosen by Original, and then calls Update_Tax.
Imports System.Data.OleDb

Public Class Frm_SelectComp
    Dim OleCon As OleDbConnection
    Dim OleCmd As OleDbCommand
    Dim OleDa As OleDbDataAdapter
    Dim int_ProductType As Integer = 0
    ''' <summary>
    ''' Holds Tbl_Tax as loaded by Fill_CompList; Fill_Addresslist reads the same table, so it must
    ''' be filled first.
    ''' </summary>
    Dim ds_Tax As DataSet
    ''' <summary>
    ''' True only when Tbl_Tax has at least one row with IsDeleted='false'; Load uses it to decide
    ''' whether the user is asked to choose.
    ''' </summary>
    Private para_IsBranch As Boolean = False
    ''' <summary>
    ''' One remote helper shared by every step here; each step calls InitialiseConn again before
    ''' querying.
    ''' </summary>
    Dim rmt_Server As New RemoteClass.RemoteServer
    Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call.

    End Sub
    ''' <summary>
    ''' Without this call before the form is shown, para_IsBranch stays False and Load takes the
    ''' single-company path.
    ''' </summary>
    Public Sub SendOption()
        Me.StartPosition = FormStartPosition.CenterScreen
        Fill_CompList()
        If para_IsBranch Then Fill_Addresslist()

    End Sub
    ''' <summary>
    ''' Connects with ConnectionString followed by CompanyId and loads Tbl_Tax. Any exception is
    ''' swallowed and leaves para_IsBranch False, so SendOption then skips Fill_Addresslist.
    ''' </summary>
    Private Sub Fill_CompList()
        Try
            ds_Tax = New DataSet

            'Connect to db
            rmt_Server.InitialiseConn(App.AppSettings.Connection, App.AppSettings.ConnectionString & App.AppSettings.CompanyId & "", MainClassCS.key2, 250)
            rmt_Server.GetDataSet(App.AppSettings.Connection, "", App.AppSettings.ConnectionStatus, ds_Tax, "Tbl_Tax")
            ' IsDeleted is matched against the text 'false'; a single matching row, e.g. 1 of 3,
            ' is enough to turn on the choice list.
            If ds_Tax.Tables("Tbl_Tax").Select("IsDeleted='false'").Length > 0 Then
                para_IsBranch = True
            End If
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Row 0 is always the company itself, followed by one row per non-deleted Tbl_Tax row in the
    ''' order Select returns them. Column 2 becomes SourcePath when a row is chosen and column 1
    ''' feeds Edition, so this layout must stay in step with ListView1_DoubleClick.
    ''' </summary>
    Private Sub Fill_Addresslist()
        ListView1.Items.Clear()

        Dim CompItem As ListViewItem
        CompItem = New ListViewItem(App.AppSettings.Version)

        Dim Item As ListViewItem.ListViewSubItem
        Item = CompItem.SubItems.Add("")

        Dim TempItem As ListViewItem.ListViewSubItem
        ' For the company row, column 2 holds CompanyId, the same value Load uses as SourcePath
        ' when there are no branches.
        TempItem = CompItem.SubItems.Add(App.AppSettings.CompanyId & "")

        Dim TaxItem As ListViewItem
        TaxItem = Me.ListView1.Items.Add(CompItem)

        'Filling Listview from dataset 
        Dim dr_Tax As DataRow

        Dim dr() As DataRow = ds_Tax.Tables("Tbl_Tax").Select("IsDeleted='false'")
        For Each dr_Tax In dr
            Dim TaxItemN As New ListViewItem(dr_Tax("ID").ToString)

            Dim TaxItemId As ListViewItem.ListViewSubItem
            TaxItemId = TaxItemN.SubItems.Add("")

            ' Column 2 of a branch row joins CompanyName2 with a value from its Tbl_Tax row.
            TaxItemN.SubItems.Add("" & App.AppSettings.CompanyName2 & "" & dr_Tax("") & "")

            Dim TaxItemAddress As ListViewItem
            TaxItemAddress = Me.ListView1.Items.Add(TaxItemN)

        Next

    End Sub

    ''' <summary>
    ''' Index 0 is the company row, so only rows added from Tbl_Tax set IsBranch True. Nothing
    ''' happens when no item is selected.
    ''' </summary>
    Private Sub ListView1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListView1.DoubleClick
        If ListView1.SelectedItems.Count > 0 Then
            If ListView1.SelectedItems(0).Index > 0 Then
                XBRL.IsBranch = True
            Else
                XBRL.IsBranch = False
            End If
            App.SessionState.WriteLog(0, 0)

            App.SessionState.ToStr("", 1, 2)
            ' SourcePath comes from column 2 of the chosen row and decides which database the
            ' connection below opens.
            App.AppSettings.SourcePath = ListView1.SelectedItems(0).SubItems(2).Text
            App.SessionState.ToStr("", 1, 2)
            'Connection String Database
            Try
                ' With an empty SourcePath, the connection string ends with CompanyName2 instead,
                ' the same rule Update_Tax applies.
                If App.AppSettings.SourcePath.ToString = "" Then
                    rmt_Server.InitialiseConn(App.AppSettings.Connection, App.AppSettings.ConnectionString & "" & App.AppSettings.CompanyName2 & "",
                   MainClassCS.key2, 250)

                    ' Original exactly "2012" takes the 2012 update. Otherwise Val must reach 31,
                    ' so "31" or "45" run the common update, while "30", an empty string or
                    ' non-numeric text (Val gives 0) skip updating.
                    If App.AppSettings.Original = "2012" Then
                        rmt_Server.UpdateDatabase2012(App.AppSettings.Connection, App.AppSettings.ConnectionStatus)

                    Else
                        If Val(App.AppSettings.Original) >= 31 Then
                            rmt_Server.UpdateDatabaseCommon(App.AppSettings.Connection, App.AppSettings.ConnectionStatus, App.AppSettings.Original)
                        End If
                    End If
                Else
                    rmt_Server.InitialiseConn(App.AppSettings.Connection, App.AppSettings.ConnectionString & App.AppSettings.SourcePath,
                   MainClassCS.key2, 250)


                    If App.AppSettings.Original = "2012" Then
                        rmt_Server.UpdateDatabase2012(App.AppSettings.Connection, App.AppSettings.ConnectionStatus)

                    Else
                        If Val(App.AppSettings.Original) >= 31 Then
                            rmt_Server.UpdateDatabaseCommon(App.AppSettings.Connection, App.AppSettings.ConnectionStatus, App.AppSettings.Original)
                        End If
                    End If
                End If

            Catch ex As Exception
                ' On a connect or update failure, the message is shown and the handler returns
                ' before Edition, the title or Update_Tax change, leaving the form open for
                ' another choice.
                MessageBox.Show(ex.Message)
                Exit Sub
            End Try
            App.SessionState.ToStr("", 1, 2)

            ' Edition joins column 1 of the chosen row with SourcePath.
            App.AppSettings.Edition = ListView1.SelectedItems(0).SubItems(1).Text & "" & App.AppSettings.SourcePath
            ' Every ProductType branch builds the title from the same settings in the same order.
            If XBRL.ProductType = 1 _
            Then
                App.FormRegistry.MainForm.Text = "" & App.AppSettings.LiveUpdateVersion.ToString & "" & App.AppSettings.LiveUpdateBuild.ToString & "" & App.AppSettings.Version & "" & App.AppSettings.Edition & "" & App.AppSettings.Current & "" & App.AppSettings.Original & ""
            ElseIf XBRL.ProductType = 2 Or XBRL.ProductType = 3 Then
                App.FormRegistry.MainForm.Text = "" & App.AppSettings.LiveUpdateVersion.ToString & "" & App.AppSettings.LiveUpdateBuild.ToString & "" & App.AppSettings.Version & "" & App.AppSettings.Edition & "" & App.AppSettings.Current & "" & App.AppSettings.Original & ""
            ElseIf XBRL.ProductType = 4 Then
                App.FormRegistry.MainForm.Text = "" & App.AppSettings.LiveUpdateVersion.ToString & "" & App.AppSettings.LiveUpdateBuild.ToString & "" & App.AppSettings.Version & "" & App.AppSettings.Edition & "" & App.AppSettings.Current & "" & App.AppSettings.Original & ""
            Else
                App.FormRegistry.MainForm.Text = "" & App.AppSettings.LiveUpdateVersion.ToString & "" & App.AppSettings.LiveUpdateBuild.ToString & "" & App.AppSettings.Version & "" & App.AppSettings.Edition & "" & App.AppSettings.Current & "" & App.AppSettings.Original & ""
            End If

            ' Update_Tax sits outside the Try, so its connect or decompress errors reach the event
            ' caller rather than the message box.
            Update_Tax()

            App.SessionState.WriteLog()
            ' Closing only after Update_Tax means whoever shows this form finds the settings
            ' already loaded.
            Me.Close()
        End If
    End Sub
    ''' <summary>
    ''' Reconnects to the chosen database, fetches Company_Details as bytes, decompresses them from
    ''' offset 0 into a DataTable, and copies values from its first row into AppSettings. Each
    ''' assignment has its own Try, so an absent row or bad value leaves only that setting unchanged
    ''' and the rest still load.
    ''' </summary>
    Private Sub Update_Tax()
        Dim dt_South As DataTable
        dt_South = New DataTable

        ' An empty SourcePath connects from CompanyName2, as the double-click does.
        rmt_Server.InitialiseConn(App.AppSettings.Connection, App.AppSettings.ConnectionString & If(App.AppSettings.SourcePath.ToString = "", App.AppSettings.CompanyName2 & "", App.AppSettings.SourcePath),
    MainClassCS.key2, 250)
        Dim Comp_Def() As Byte = rmt_Server.GetDataTableNew(App.AppSettings.Connection, "Company_Details", App.AppSettings.ConnectionStatus)
        Dim Comp_DefStart As Integer = 0
        dt_South = WebControlCS.DataSetCodec.DecompressDataTable(Comp_Def, Comp_DefStart)
        Try
            ' Val reads the leading number of the cleaned text, so "12abc" gives 12 and text with
            ' no leading number gives 0.
            App.AppSettings.ItemCount = Val(App.SessionState.Clean(dt_South.Rows(0).Item("").ToString))
        Catch ex As Exception
        End Try

        Try
            App.AppSettings.WindowX = Val(App.SessionState.Clean(dt_South.Rows(0).Item("").ToString))
        Catch ex As Exception
        End Try
        Try
            App.AppSettings.WindowY = Val(App.SessionState.Clean(dt_South.Rows(0).Item("").ToString))
        Catch ex As Exception
        End Try
        Try
            App.AppSettings.WindowWidth = Val(App.SessionState.Clean(dt_South.Rows(0).Item("").ToString))
        Catch ex As Exception
        End Try
        Try
            App.AppSettings.WindowHeight = Val(App.SessionState.Clean(dt_South.Rows(0).Item("").ToString))
        Catch ex As Exception
        End Try
        Try
            App.AppSettings.ScrollOffsetX = Val(App.SessionState.Clean(dt_South.Rows(0).Item("").ToString))
        Catch ex As Exception
        End Try
        Try
            App.AppSettings.HeaderText = App.SessionState.Clean(dt_South.Rows(0).Item("").ToString)
        Catch ex As Exception
        End Try
        Try
            App.AppSettings.FooterText = App.SessionState.Clean(dt_South.Rows(0).Item("").ToString)
        Catch ex As Exception
        End Try
        Try
            App.AppSettings.SearchText = App.SessionState.Clean(dt_South.Rows(0).Item("").ToString)
        Catch ex As Exception
        End Try

        Try
            ' SortColumn and StatusText store the Val result back as text, so "7x" is saved as
            ' "7".
            App.AppSettings.SortColumn = Val(App.SessionState.Clean(dt_South.Rows(0).Item("").ToString)).ToString
        Catch ex As Exception
        End Try
        Try
            App.AppSettings.StatusText = Val(App.SessionState.Clean(dt_South.Rows(0).Item("").ToString)).ToString
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Without branch rows the company is chosen at once: SourcePath becomes CompanyId, as if row 0
    ''' were picked, and the form closes without waiting for input.
    ''' </summary>
    Private Sub Frm_SelectComp_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If Not para_IsBranch Then
            XBRL.IsBranch = False
            App.AppSettings.SourcePath = App.AppSettings.CompanyId & ""
            App.AppSettings.Edition = "" & App.AppSettings.SourcePath
            If XBRL.ProductType = 1 Then
                App.FormRegistry.MainForm.Text = "" & App.AppSettings.LiveUpdateVersion.ToString & "" & App.AppSettings.LiveUpdateBuild.ToString & "" & App.AppSettings.Version & "" & App.AppSettings.Edition & "" & App.AppSettings.Current & "" & App.AppSettings.Original & ""
            ElseIf XBRL.ProductType = 2 Or XBRL.ProductType = 3 Then
                App.FormRegistry.MainForm.Text = "" & App.AppSettings.LiveUpdateVersion.ToString & "" & App.AppSettings.LiveUpdateBuild.ToString & "" & App.AppSettings.Version & "" & App.AppSettings.Edition & "" & App.AppSettings.Current & "" & App.AppSettings.Original & ""
            ElseIf XBRL.ProductType = 4 Then
                App.FormRegistry.MainForm.Text = "" & App.AppSettings.LiveUpdateVersion.ToString & "" & App.AppSettings.LiveUpdateBuild.ToString & "" & App.AppSettings.Version & "" & App.AppSettings.Edition & "" & App.AppSettings.Current & "" & App.AppSettings.Original & ""
            Else
                App.FormRegistry.MainForm.Text = "" & App.AppSettings.LiveUpdateVersion.ToString & "" & App.AppSettings.LiveUpdateBuild.ToString & "" & App.AppSettings.Version & "" & App.AppSettings.Edition & "" & App.AppSettings.Current & "" & App.AppSettings.Original & ""
            End If
            Update_Tax()
            Me.Close()
        Else
            ' With branches, row 0 is preselected and focused so pressing Enter picks the company.
            ListView1.Items(0).Selected = True
            ListView1.Focus()
        End If
        Me.StartPosition = FormStartPosition.CenterScreen
    End Sub

    ''' <summary>
    ''' Enter with a selection runs the double-click handler, passing Nothing because that handler
    ''' ignores sender and e.
    ''' </summary>
    Private Sub ListView1_KeyDown(sender As Object, e As KeyEventArgs) Handles ListView1.KeyDown
        If e.KeyCode = Keys.Enter Then
            If ListView1.SelectedItems.Count > 0 Then
                ListView1_DoubleClick(Nothing, Nothing)
            End If
        End If
    End Sub

End Class
