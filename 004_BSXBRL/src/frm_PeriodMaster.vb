' Maintains a list of named reporting periods, each with a current and a previous date range,
' through a list view plus an alias box and four date fields. The whole table is fetched from the
' remote server into gdata, then shown in lst_Prds, where selecting a row loads it into the inputs
' for editing. The save button's caption acts as the mode flag: clr_mode sets the insert caption
' and add_mode sets the update caption. Each successful insert or update clears the inputs and
' reloads the table, so the list always mirrors the server after a write.
Option Explicit On
Imports System.Data.SqlClient
Imports Microsoft.Web.WebUtil
Imports WebControlCS.UtilHelper
Imports RemoteClass
Imports App

Public Class frm_PeriodMaster

    ''' <summary>
    ''' INDEX of the row being edited. It is 0 after clr_mode, and update statements and the
    ''' duplicate-alias check use it.
    ''' </summary>
    Dim nindex As Integer = 0
    ''' <summary>
    ''' Local copy of the period table. load_mode replaces it with a new DataSet on each reload.
    ''' </summary>
    Dim gdata As DataSet
    Dim rServer As New RemoteServer()

    Sub New()
        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    ''' <summary>
    ''' Pressing Enter in the list loads the selected row into the editors.
    ''' </summary>
    Private Sub frm_PeriodMaster_KeyDown(sender As Object, e As KeyEventArgs) Handles lst_Prds.KeyDown
        If e.KeyCode = Keys.Enter Then
            add_mode()
        End If
    End Sub

    ''' <summary>
    ''' If nothing is selected yet, add_mode does nothing.
    ''' </summary>
    Private Sub frm_PeriodMaster_MouseDown(sender As Object, e As MouseEventArgs) Handles lst_Prds.MouseDown
        add_mode()
    End Sub

    ''' <summary>
    ''' Must run before the first save, because ValidateEntries reads gdata, which is only filled by save_data.
    ''' </summary>
    Public Sub SendOption()


        load_mode()
    End Sub
    ''' <summary>
    ''' Copies the selected row into the inputs using the column layout built by relist. Dates come
    ''' from each subitem's Tag, which holds the stored numeric value rather than the display text.
    ''' Val turns a non-numeric index into 0.
    ''' </summary>
    Private Sub add_mode()

        If lst_Prds.SelectedItems.Count > 0 Then
            txt_PeriodAlias.Text = lst_Prds.SelectedItems(0).SubItems(5).Text

            dte_CurrFrm.Text = SetDate(lst_Prds.SelectedItems(0).SubItems(1).Tag)
            dte_CurrTo.Text = SetDate(lst_Prds.SelectedItems(0).SubItems(2).Tag)
            dte_PreFrm.Text = SetDate(lst_Prds.SelectedItems(0).SubItems(3).Tag)
            dte_PreTo.Text = SetDate(lst_Prds.SelectedItems(0).SubItems(4).Tag)

            nindex = CInt(Val(lst_Prds.SelectedItems(0).SubItems(0).Text))
            btn_Save.Text = "แก้ไข"
        End If
    End Sub
    ''' <summary>
    ''' Checks the inputs against the cached gdata, not the server, so the result is only as fresh
    ''' as the last load_mode.
    ''' </summary>
    Function ValidateEntries() As Boolean

        ' In insert mode, any existing row with this alias blocks the save.
        Dim Drc As DataRow() = gdata.Tables(eStructTable.PeriodMaster).Select("ALIAS = '" & SessionState.ToText(Trim(txt_PeriodAlias.Text)) & "'")

        If Drc.Length > 0 And btn_Save.Text = "บันทึก" Then
            MessageBox.Show("มี ALIAS นี้ในระบบแล้ว ไม่สามารถบันทึกได้", "Project Setup", MessageBoxButtons.OK, MessageBoxIcon.Information)
            txt_PeriodAlias.Focus()

            Return False

        End If
        ' In update mode, the row being edited is excluded by INDEX, so keeping a record's own
        ' alias is allowed.
        Drc = gdata.Tables(eStructTable.PeriodMaster).Select("ALIAS = '" & SessionState.ToText(Trim(txt_PeriodAlias.Text)) & "' and [INDEX] <> " & nindex.ToString())
        If Drc.Length > 0 And btn_Save.Text = "แก้ไข" Then
            MessageBox.Show("มี ALIAS นี้ในระบบแล้ว ไม่สามารถบันทึกได้", "Project Setup", MessageBoxButtons.OK, MessageBoxIcon.Information)
            txt_PeriodAlias.Focus()

            Return False

        End If
        ' Equal start and end values pass, because only a strictly greater start is rejected.
        If DateToNumber(dte_CurrFrm.Text) > DateToNumber(dte_CurrTo.Text) Then

            MessageBox.Show("วันที่เริ่มจะต้องน้อยกว่าวันที่จบ ", "Project Setup", MessageBoxButtons.OK, MessageBoxIcon.Information)
            dte_CurrFrm.Focus()
            Return False
        End If

        ' The current range may begin on the same value the previous range ends, since only
        ' strictly less fails.
        If DateToNumber(dte_CurrFrm.Text) < DateToNumber(dte_PreTo.Text) Then

            MessageBox.Show("วันที่เริ่มต้นปัจจุบัน จะต้องเริ่มหลังจากช่วงก่อน", "Project Setup", MessageBoxButtons.OK, MessageBoxIcon.Information)
            dte_CurrFrm.Focus()
            Return False
        End If

        'Check preiod control
        If DateToNumber(dte_PreFrm.Text) > DateToNumber(dte_PreTo.Text) Then

            MessageBox.Show("วันที่เริ่ม ก่อนหน้า จะต้องน้อยกว่าวันที่จบ ก่อนหน้า ", "Project Setup", MessageBoxButtons.OK, MessageBoxIcon.Information)
            dte_PreFrm.Focus()
            Return False
        End If

        Return True
    End Function

    ''' <summary>
    ''' Despite its name, this writes nothing: it fetches every row of the period table and
    ''' decompresses it into a new gdata.
    ''' </summary>
    Private Sub save_data()
        Dim bData As Byte()

        rServer.InitialiseConn(AppSettings.Connection, AppSettings.ConnectionString & AppSettings.SourcePath, Application.StartupPath, 0)
        bData = rServer.GetDataTableNew(AppSettings.Connection, "SELECT * FROM " & eStructTable.PeriodMaster, AppSettings.ConnectionStatus)
        Dim asParser As Integer = 0
        Dim dat As DataTable
        dat = WebControlCS.DataSetCodec.DecompressDataTable(bData, asParser)
        gdata = New DataSet()
        dat.TableName = eStructTable.PeriodMaster
        gdata.Tables.Add(dat)
    End Sub
    Private Sub save_mode()

        If ValidateEntries() = True Then

            Dim strSql As String = "INSERT INTO " & eStructTable.PeriodMaster & "(ALIAS,[DATE_FROM],[DATE_TO],[PDATE_FROM],[PDATE_TO])" &
                " VALUES('" & Replace(txt_PeriodAlias.Text, "'", "''") & "'," & DateToNumber(dte_CurrFrm.Text).ToString() & "," & DateToNumber(dte_CurrTo.Text).ToString() & "," & DateToNumber(dte_PreFrm.Text).ToString() & "," & DateToNumber(dte_PreTo.Text).ToString() & ")"

            ' A zero row count or any text in ConnectionStatus is reported as a failure.
            Dim i4 = rServer.ExecuteNonQueryNew(AppSettings.Connection, strSql, AppSettings.ConnectionStatus, Nothing)
            If CInt(i4) = 0 Or Trim(AppSettings.ConnectionStatus) <> "" Then
                Dim ab = MessageBox.Show(eMessage.UnableToInsert & AppSettings.ConnectionStatus)
            End If
            ' The inputs are cleared and the list reloaded even when the insert failed.
            clr_mode()
            load_mode()
        End If
    End Sub

    Private Sub replace_mode()
        If ValidateEntries() = True Then

            ' Only the row whose INDEX equals nindex, taken from the last selected list row, is
            ' changed.
            Dim strSql As String = "UPDATE " & eStructTable.PeriodMaster & " SET ALIAS='" & Replace(txt_PeriodAlias.Text, "'", "''") & "'," & "[DATE_FROM]= " & DateToNumber(dte_CurrFrm.Text).ToString() & "," & "[DATE_TO] = " & DateToNumber(dte_CurrTo.Text).ToString() & "," & "[PDATE_FROM] = " & DateToNumber(dte_PreFrm.Text).ToString() & "," & "[PDATE_TO] = " & DateToNumber(dte_PreTo.Text).ToString() & " WHERE [INDEX] = " & nindex.ToString()

            Dim i4 = rServer.ExecuteNonQueryNew(AppSettings.Connection, strSql, AppSettings.ConnectionStatus, Nothing)
            If CInt(i4) = 0 Or Trim(AppSettings.ConnectionStatus) <> "" Then
                Dim ab = MessageBox.Show(eMessage.UnableToReplace & AppSettings.ConnectionStatus)
            End If
            ' As with insert, clearing and reloading run whatever the outcome.
            clr_mode()
            load_mode()
        End If


    End Sub
    ''' <summary>
    ''' Order matters: relist reads gdata, so it must run after the fetch.
    ''' </summary>
    Private Sub load_mode()
        save_data()
        relist()
    End Sub
    ''' <summary>
    ''' Columns are 0 index, 1 to 4 dates shown as dd/MM/yyyy with raw values in Tag, and 5 alias.
    ''' </summary>
    Private Sub relist()
        '############## list data Account ###############
        lst_Prds.Items.Clear()
        lst_Prds.MultiSelect = False
        ' An empty filter selects every row.
        For Each dr As DataRow In gdata.Tables(eStructTable.PeriodMaster).Select("")
            Dim lvitem1 As ListViewItem = New ListViewItem(SessionState.Clean(dr("INDEX")))

            lvitem1.SubItems.Add(NumberToDate(SessionState.Clean(dr("DATE_FROM"))).ToString("dd/MM/yyyy"))
            lvitem1.SubItems(1).Tag = SessionState.Clean(dr("DATE_FROM"))
            lvitem1.SubItems.Add(NumberToDate(SessionState.Clean(dr("DATE_TO"))).ToString("dd/MM/yyyy"))
            lvitem1.SubItems(2).Tag = SessionState.Clean(dr("DATE_TO"))
            lvitem1.SubItems.Add(NumberToDate(SessionState.Clean(dr("PDATE_FROM"))).ToString("dd/MM/yyyy"))
            lvitem1.SubItems(3).Tag = SessionState.Clean(dr("PDATE_FROM"))
            lvitem1.SubItems.Add(NumberToDate(SessionState.Clean(dr("PDATE_TO"))).ToString("dd/MM/yyyy"))
            lvitem1.SubItems(4).Tag = SessionState.Clean(dr("PDATE_TO"))
            lvitem1.SubItems.Add(SessionState.Clean(dr("ALIAS")))

            Dim lvitem As ListViewItem = lst_Prds.Items.Add(lvitem1)

        Next
    End Sub

    ''' <summary>
    ''' Only the alias and mode are reset; the date fields keep their last values.
    ''' </summary>
    Private Sub clr_mode()
        nindex = 0
        txt_PeriodAlias.Text = ""
        btn_Save.Text = "บันทึก"
    End Sub
    Private Sub clr_mode(sender As System.Object, e As System.EventArgs) Handles btn_clear.Click
        clr_mode()
    End Sub
    Private Sub close_mode(sender As System.Object, e As System.EventArgs) Handles btn_Close.Click
        Me.Close()
    End Sub
    Private Sub frm_TrialBalance_Closing(sender As System.Object, e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        Dispose(True)
    End Sub
    ''' <summary>
    ''' Dispatches on the caption. Any other caption does nothing.
    ''' </summary>
    Private Sub save_mode(sender As System.Object, e As System.EventArgs) Handles btn_Save.Click
        If btn_Save.Text = "บันทึก" Then
            save_mode()
        ElseIf btn_Save.Text = "แก้ไข" Then
            replace_mode()
        End If


    End Sub


End Class
