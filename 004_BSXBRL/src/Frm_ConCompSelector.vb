''' <summary>
''' Lets the user pick which company unit files to combine, then loads their data from the remote
''' server and opens either a design form or a consolidation form. SendOption is the entry point: it
''' stores the mode, reads the validation table into dsValid, fills the list from it, and then
''' either confirms a lone entry at once or shows the dialog. Button1_Click fetches three datasets
''' for every checked entry and routes them by the stored mode. Ctrl+Up and Ctrl+Down reorder the
''' list rows.
''' </summary>
Public Class Frm_ConCompSelector

    ''' <summary>
    ''' Recreated on each confirm; every checked item feeds GetDataSet once per dataset, tagged with
    ''' uniqId for that item.
    ''' </summary>
    Dim ds1, ds2, ds3 As DataSet
    Dim sConString As OleDbConnection
    Dim mycmd As OleDbCommand
    Dim sdpAcco As OleDbDataAdapter
    Dim n As Integer = 2
    Dim dsValid As DataSet

    ''' <summary>
    ''' Set True when the validation table holds at least one row of type 'C'.
    ''' </summary>
    Dim sendto As Boolean = False
    Dim objRemoteServer As New RemoteClass.RemoteServer
    ''' <summary>
    ''' Overwritten by SendOption; 1 sends the data to the design form, any other value to the
    ''' consolidation form.
    ''' </summary>
    Dim Accpos As Integer = 2

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    ''' <summary>
    ''' The parameterless load must run before LoadSelector, which reads the dsValid it fills. When
    ''' only the default row is listed, it is checked and confirmed without showing the dialog.
    ''' </summary>
    Sub SendOption(ByVal opnTyp As Integer)
        Accpos = opnTyp
        Me.StartPosition = FormStartPosition.CenterScreen

        Frm_ConCompSelector_Load()
        LoadSelector()

        If ItemList.Items.Count = 1 Then
            ItemList.Items(0).Checked = True
            Button1_Click(Nothing, Nothing)
        Else
            Me.ShowDialog()
        End If
    End Sub

    Private Sub Frm_ConCompSelector_Load()

        ' Any failure is ignored, leaving dsValid possibly without the table; LoadSelector checks
        ' for that before using it.
        Try
            ''Validating the inputs
            dsValid = New DataSet
            objRemoteServer.InitialiseConn(Connection, ConnectionString & CompanyId & UNIT_DTL_FILE, getPwd, serverModeRemote)
            objRemoteServer.GetDataSet(Connection, sCon_Type_Saw_InValid, ConnectionStatus, dsValid, SAW_INVALID_TABLE)
            If dsValid.Tables(SAW_INVALID_TABLE).Select("hd_ValidType='C'").Length > 0 Then
                sendto = True
            End If
            ''Validating the inputs
        Catch ex As Exception
        End Try
    End Sub

    Private Sub LoadSelector()
        ItemList.Items.Clear()

        Dim StrItem As ListViewItem
        Dim subItem, subItem1 As ListViewItem.ListViewSubItem

        ' The first row is always the current company's unit file; sub-item 2 holds the path that
        ' Button1_Click turns into a connection string.
        StrItem = New ListViewItem(AppSettings.Version)
        subItem = StrItem.SubItems.Add("Path")
        subItem1 = StrItem.SubItems.Add(CompanyId & UNIT_DTL_FILE)

        Dim newItem As ListViewItem = ItemList.Items.Add(StrItem)

        If dsValid IsNot Nothing AndAlso dsValid.Tables.Contains(SAW_INVALID_TABLE) Then
            ' Adds one row per 'C' entry, building its sub-item 2 path from CompanyName2 and
            ' hd_UnitPath.
            For Each dr As DataRow In dsValid.Tables(SAW_INVALID_TABLE).Select("hd_ValidType='C'")
                StrItem = New ListViewItem(CStr(dr.Item("hd_UnitPath")))
                subItem = StrItem.SubItems.Add("Path")
                StrItem.SubItems.Add("Path" & CompanyName2 & "\" & dr.Item("hd_UnitPath") & UNIT_DTL_FILE)

                newItem = ItemList.Items.Add(StrItem)
            Next
        End If

    End Sub

    Private Sub Frm_ConCompSelector_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.StartPosition = FormStartPosition.CenterScreen
        ChangeScrollBarStatus(ItemList, False)
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ds1 = New DataSet
        ds2 = New DataSet
        ds3 = New DataSet

        ' The connection is reinitialised before each of the three fetches, all against the
        ' checked row's path with ReplSpcToUndScr applied.
        For Each itm As ListViewItem In ItemList.CheckedItems
            objRemoteServer.InitialiseConn(Connection, ConnectionString & ReplSpcToUndScr(itm.SubItems(2)), getPwd, serverModeRemote)
            objRemoteServer.GetDataSet(Connection, sCon_Type_Saw_Tran, ConnectionStatus, ds1, uniqId(itm))

            objRemoteServer.InitialiseConn(Connection, ConnectionString & ReplSpcToUndScr(itm.SubItems(2)), getPwd, serverModeRemote)
            objRemoteServer.GetDataSet(Connection, sCon_Type_DEI, ConnectionStatus, ds2, uniqId(itm))

            objRemoteServer.InitialiseConn(Connection, ConnectionString & ReplSpcToUndScr(itm.SubItems(2)), getPwd, serverModeRemote)
            objRemoteServer.GetDataSet(Connection, sCon_Type_Serv, ConnectionStatus, ds3, uniqId(itm))
        Next


        ' frm_Main's SendConCompOption passes 1 for the design form; ShowConCompSelector passes 0.
        If Accpos = 1 Then
            ' If a table exists at index RWVal, a copy renamed ConTypTxt is appended and becomes
            ' the last table. For example, with RWVal = 0 and three tables, a copy of table 0
            ' becomes table 3.
            If CInt(ds1.Tables.Count) > RWVal Then
                Dim dts As DataTable = ds1.Tables(RWVal).Copy()
                dts.TableName = ConTypTxt
                ds1.Tables.Add(dts)
            End If

            ' Merges every other table into the last one, so it ends up holding all rows; tables
            ' that share the last table's name are skipped.
            For Each dst As DataTable In ds1.Tables
                If dst.TableName <> ds1.Tables(ds1.Tables.Count - 1).TableName Then
                    ds1.Tables(ds1.Tables.Count - 1).Merge(dst)
                    ds1.Tables(ds1.Tables.Count - 1).AcceptChanges()
                End If
            Next

            ' Only one design form is kept: a new one is built if none exists or the old one was
            ' disposed, otherwise the loaded one is focused.
            If DesignForm Is Nothing Then
                DesignForm = New Frm_Design
                DesignForm.Sendoption(ds1.Tables(ds1.Tables.Count - 1), ds1)
                DesignForm.MdiParent = MainForm
                DesignForm.WindowState = FormWindowState.Maximized
                DesignForm.Show()

            Else
                If DesignForm.IsDisposed Then

                    DesignForm = New Frm_Design
                    DesignForm.Sendoption(ds1.Tables(ds1.Tables.Count - 1), ds1)
                    DesignForm.MdiParent = MainForm
                    DesignForm.WindowState = FormWindowState.Maximized
                    DesignForm.Show()

                Else
                    If IsFrmLoaded(DesignForm) Then
                        DesignForm.Focus()
                    End If
                End If

            End If
        Else
            Dim frmCon As Frm_Consolidation
            frmCon = New Frm_Consolidation
            frmCon.sendOption(ds1, ds2, ds3)
            frmCon.Show()
        End If


        ' When this form was never shown (the single-entry path), the load check decides whether
        ' Close runs; errors are ignored.
        Try
            If IsMDIChildFrmLoaded(Me) Then
                Me.Close()
            End If
        Catch ex As Exception
        End Try
    End Sub

    Private Sub ListView1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ItemList.KeyDown

        Try
            ' Moves the selected row up one place by removing it and reinserting it at the
            ' previous index; the top row stays put.
            If e.Control And e.KeyCode = Keys.Up Then
                If ItemList.SelectedItems.Count > 0 Then
                    If ItemList.SelectedItems(0).Index <> 0 Then
                        Dim abs_index As Integer = ItemList.SelectedItems(0).Index
                        Dim si As ListViewItem = ItemList.SelectedItems(0)
                        ItemList.Items.Remove(si)
                        Dim item_inserted As ListViewItem = ItemList.Items.Insert(abs_index - 1, si)
                    End If
                End If

            ElseIf e.Control And e.KeyCode = Keys.Down Then

                ' Mirrors the Ctrl+Up case, leaving the bottom row in place.
                If ItemList.SelectedItems.Count > 0 Then
                    If ItemList.SelectedItems(0).Index <> ItemList.Items.Count - 1 Then
                        Dim abs_index As Integer = ItemList.SelectedItems(0).Index
                        Dim si As ListViewItem = ItemList.SelectedItems(0)
                        ItemList.Items.Remove(si)
                        Dim item_inserted As ListViewItem = ItemList.Items.Insert(abs_index + 1, si)
                    End If
                End If

            End If
        Catch ex As Exception
        End Try

    End Sub


End Class
