' Lets the user pick an accounting term from a list and returns the choice through shared
' AppSettings fields. On load, or on Button1, Show_Particulars calls Load_Particulars, which
' fetches ACCOUNTING_TERMS through the remote server. The table is cached in
' AppSettings.ResultTable, with HasUnsavedChanges marking it as loaded, and the list is then
' filled with alternating row shading. Clicking or selecting an item stores its text and second
' column and closes the form; Escape or the picture box close it with SelectedName empty.
' Adjust_ListView grows the list and the form once the item count passes 328.
Imports App

Public Class frm_Particulars

    ''' <summary>
    ''' One remote server object per form instance, used only by Load_Particulars.
    ''' </summary>
    Dim RemObj As New RemoteClass.RemoteServer
    Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    Private Sub Button2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button2.Click

        ' Name and number come from the count before the add: with 5 items the new item is
        ' Particular6 with second column 6, and the title reads Particular6 Added.
        Dim n_NxtIndx As Integer = 0
        n_NxtIndx = lvw_Particulars.Items.Count
        If n_NxtIndx > 328 Then
            Adjust_ListView(n_NxtIndx)
        End If
        Dim Lst As System.Windows.Forms.ListViewItem
        Lst = New System.Windows.Forms.ListViewItem()

        lvw_Particulars.Items.Add("Particular" & (lvw_Particulars.Items.Count + 1).ToString()).SubItems.Add(CStr(n_NxtIndx + 1))
        Me.Text = "Particular" & (n_NxtIndx + 1).ToString() & " Added"

    End Sub

    Private Sub Load_Particulars()


        ' A True flag means ResultTable already holds the fetched terms, so later calls skip the
        ' database entirely.
        If AppSettings.HasUnsavedChanges = False Then
            ConClass.CreateAccessConnection(AppSettings.ConnectionString, "\Portal.MDB", "False", AppSettings.UserName & "\WIN.CST")
            Dim Cmd As New OleDbCommand
            ' "en" loads every term; any other setting filters on LANGUAGE_CODE equal to
            ' AppSettings.ProviderName.
            If AppSettings.DefaultDateFormat = "en" Then
                Cmd.CommandText = "SELECT * FROM ACCOUNTING_TERMS"
            Else
                ' Single quotes in the code are doubled so they stay inside the SQL string
                ' literal.
                Cmd.CommandText = "SELECT * FROM ACCOUNTING_TERMS WHERE LANGUAGE_CODE = '" & Replace(AppSettings.ProviderName, "'", "''") & "'"
            End If


            Dim gdSet As New DataSet
            ' A timeout of 0 makes the command wait without limit.
            Cmd.CommandTimeout = 0
            Cmd.CommandType = CommandType.Text
            RemObj.InitialiseConn(AppSettings.ReportSubtitle, AppSettings.ReportFileName & AppSettings.UserName & "\WIN.CST", Application.StartupPath, False)
            RemObj.GetDataSet(AppSettings.ReportSubtitle, Cmd.CommandText, AppSettings.LastMessage, gdSet, "GL")
            ' If reading Tables(0) throws, the exception is caught and the flag stays False, so
            ' the next call fetches again.
            Try
                If Not gdSet Is Nothing Then
                    AppSettings.ResultTable = gdSet.Tables(0)
                    AppSettings.HasUnsavedChanges = True
                Else
                    AppSettings.HasUnsavedChanges = False
                End If
            Catch ex As Exception
            End Try
        End If


    End Sub

    Private Sub Show_Particulars()
        Call Load_Particulars()
        Dim Lst As System.Windows.Forms.ListViewItem
        Dim bl_Alternate As Boolean
        Try
            lvw_Particulars.Items.Clear()
            If AppSettings.ResultTable Is Nothing Then
                Exit Sub
            End If
            Lst = New System.Windows.Forms.ListViewItem()
            bl_Alternate = False
            ' Val("en") is 0, so "en" reaches the second branch and lists every row. A numeric
            ' setting of 1 or more lists only rows with a non-empty Member, and any other value
            ' leaves the list empty.
            If Val(AppSettings.DefaultDateFormat) >= 1 Then
                For Each dr As DataRow In AppSettings.ResultTable.Select("Member <> ''")
                    Dim n_NxtIndx As Integer = 0
                    n_NxtIndx = lvw_Particulars.Items.Count
                    If n_NxtIndx > 328 Then
                        Adjust_ListView(n_NxtIndx)
                    End If
                    Lst = lvw_Particulars.Items.Add(dr("Code") & " - " & Common_Procedures.Rnd_Text(dr("Particulars")))
                    Lst.SubItems.Add(dr("Member"))
                    ' The flag starts False, so the first row keeps the default colour and every
                    ' second row is shaded light blue.
                    If bl_Alternate Then
                        Lst.BackColor = Color.FromArgb(240, 248, 255)
                        bl_Alternate = False
                    Else
                        bl_Alternate = True
                    End If
                Next
            ElseIf AppSettings.DefaultDateFormat = "en" Then
                For Each dr As DataRow In AppSettings.ResultTable.Rows
                    Dim n_NxtIndx As Integer = 0
                    n_NxtIndx = lvw_Particulars.Items.Count
                    If n_NxtIndx > 328 Then
                        Adjust_ListView(n_NxtIndx)
                    End If
                    Lst = lvw_Particulars.Items.Add(dr("Code") & " - " & Common_Procedures.Rnd_Text(dr("Particulars")))
                    Lst.SubItems.Add(dr("Member"))
                    If bl_Alternate Then
                        Lst.BackColor = Color.FromArgb(240, 248, 255)
                        bl_Alternate = False
                    Else
                        bl_Alternate = True
                    End If
                Next
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As EventArgs) Handles Button1.Click
        Call Show_Particulars()
    End Sub

    ''' <summary>
    ''' This only acts while the form is under 700 pixels tall. Callers pass counts from 329 up. For
    ''' example, at 334 items the list grows by 40, so a 500-pixel list becomes 540 and the form
    ''' becomes 610.
    ''' </summary>
    Private Sub Adjust_ListView(ByVal n_Indx As Integer)
        If Me.Size.Height < 700 Then
            If n_Indx < 350 Then
                Dim n_Add As Integer = 0
                Select Case n_Indx
                    Case Is < 332
                        n_Add = 20
                    Case 332 To 336
                        n_Add = 40
                    Case 337 To 341
                        n_Add = 60
                    Case 342 To 346
                        n_Add = 80
                    Case 347 To 349
                        n_Add = 100
                    Case Else
                        n_Add = 120
                End Select
                lvw_Particulars.Size = New System.Drawing.Size(lvw_Particulars.Size.Width, lvw_Particulars.Size.Height + n_Add)
                Me.Size = New System.Drawing.Size(Me.Size.Width, lvw_Particulars.Size.Height + 70)
                Exit Sub
            End If
            ' From 350 items on, the list is fixed at 577 wide and grows 20 per call, and the form
            ' is widened to 800.
            lvw_Particulars.Size = New System.Drawing.Size(577, lvw_Particulars.Size.Height + 20)
            Me.Size = New System.Drawing.Size(800, lvw_Particulars.Size.Height + 70)
        End If
    End Sub

    Private Sub Particulars_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        ' An empty SelectedName tells the caller that nothing was picked.
        If e.KeyCode = Keys.Escape Then
            AppSettings.SelectedName = ""
            Me.Close()
        End If
    End Sub

    Private Sub Particulars_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Call Show_Particulars()
    End Sub

    Private Sub lvw_Particulars_Click(ByVal sender As Object, ByVal e As EventArgs) Handles lvw_Particulars.Click

        EmptyRow()

    End Sub

    Private Sub lvw_Particulars_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles lvw_Particulars.SelectedIndexChanged

        EmptyRow()

    End Sub

    ''' <summary>
    ''' SubItems(0) is the item's own text, the Code and Particulars pair; SubItems(1) is Member, or
    ''' the running number for items added by Button2. With nothing selected, the form stays open.
    ''' </summary>
    Private Sub EmptyRow()

        If lvw_Particulars.SelectedItems.Count = 0 Then
            Exit Sub
        End If
        AppSettings.SelectedName = lvw_Particulars.SelectedItems(0).SubItems(0).Text
        AppSettings.SelectedCode = lvw_Particulars.SelectedItems(0).SubItems(1).Text
        Me.Close()

    End Sub

    ''' <summary>
    ''' This matches Escape: the form closes with no selection.
    ''' </summary>
    Private Sub PictureBox1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles PictureBox1.Click
        AppSettings.SelectedName = ""
        Me.Close()
    End Sub
End Class
