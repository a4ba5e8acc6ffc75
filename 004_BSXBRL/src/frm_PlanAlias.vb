' Keeps one table of a shared DataSet in step with a database through a RemoteServer object, and
' shows that table's rows in a list view where they can be written and deleted. The DataSet is
' either passed in through Sendoption or generated on Load. After each successful save or delete,
' GetData swaps in a freshly queried copy of the table, then ShowData redraws the list. Clicking a
' row copies its values into the text box and combo box and sets isAdd and idAdd, which Save_Data
' reads to pick one of its two branches. Clear, and a successful save in the isAdd branch, reset
' that state.
Imports RemoteClass
Imports App

Public Class frm_PlanAlias
    ''' <summary>
    ''' Shared by every method here. Its one named table is removed and replaced whole, never edited
    ''' row by row, so other code holding this DataSet sees each replacement.
    ''' </summary>
    Dim dsplan As DataSet
    ''' <summary>
    ''' One instance is reused for every query. GetData and the delete handler never call
    ''' InitialiseConn and run on whatever connection state it already has.
    ''' </summary>
    Dim Objschema As RemoteServer = New RemoteServer
    ''' <summary>
    ''' Together with idAdd, this chooses the Save_Data branch. Row clicks, Clear and a successful
    ''' isAdd save all set it again.
    ''' </summary>
    Dim isAdd As Boolean = EnumLookup.GetInt(310720) <> 0
    Dim idAdd As Integer = EnumLookup.GetInt(310724)
    ''' <summary>
    ''' Stores the reference only. It must be called before the form loads, or Load generates its
    ''' own DataSet instead.
    ''' </summary>
    Public Sub Sendoption(ByVal ds As DataSet)
        dsplan = ds
    End Sub
    ''' <summary>
    ''' Does the same table swap as GetData, but with a different query and without its own error
    ''' handling.
    ''' </summary>
    Private Sub KeyData_Load()
        Objschema.InitialiseConn(AppSettings.Connection, AppSettings.ConnectionString & AppSettings.SourcePath, AppPaths2.StartupPath(), EnumLookup.GetInt(310520))
        Dim Addata As DataTable = Objschema.GetDataTableNew1(AppSettings.Connection, ManifestDataHolder.GetString2(382542), AppSettings.ConnectionStatus)
        Addata.TableName = ManifestDataHolder.GetString2(12130)
        ' Tables.Add throws DuplicateNameException when the name already exists, so the old table
        ' has to be removed first.
        If dsplan.Tables.Contains(ManifestDataHolder.GetString2(12130)) Then
            dsplan.Tables.Remove(ManifestDataHolder.GetString2(12130))
            dsplan.AcceptChanges()
        End If
        dsplan.Tables.Add(Addata)
        dsplan.AcceptChanges()
    End Sub
    ''' <summary>
    ''' Rebuilds the list from scratch. If the table is missing, the exception is shown and the list
    ''' stays empty.
    ''' </summary>
    Private Sub ShowData()
        Try
            Lst_Plans.Items.Clear()
            Dim lis As ListViewItem
            ' The first column is a running counter, not a stored value. It starts from one lookup
            ' and is raised by another for each filtered row.
            Dim I As Integer = EnumLookup.GetInt(310524)
            ' Only rows passing the filter are listed, so the list count can be lower than the
            ' table's row count.
            For Each Rw As DataRow In dsplan.Tables(ManifestDataHolder.GetString2(12130)).Select(ManifestDataHolder.GetString2(388925))
                I = I + EnumLookup.GetInt(310532)
                lis = New ListViewItem(IndexBoxer.ToText(I))
                lis.SubItems.Add(SessionState.Clean(Rw(ManifestDataHolder.GetString2(218258))))
                lis.SubItems.Add(SessionState.Clean(Rw(ManifestDataHolder.GetString2(21383))))
                lis.SubItems.Add(SessionState.Clean(Rw(ManifestDataHolder.GetString2(135666))))
                lis.SubItems.Add(SessionState.Clean(Rw(ManifestDataHolder.GetString2(26016))))
                Dim IT As ListViewItem = Lst_Plans.Items.Add(lis)
            Next
        Catch ex As Exception
            Dim dr As DialogResult = MessageBox.Show(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Scans every row of the cached table, not just the filtered ones, and returns False on an
    ''' empty table. Convert.ToString turns DBNull into an empty string, so null codes never match a
    ''' non-empty code.
    ''' </summary>
    Private Function CodeInUse(ByVal code As String) As Boolean
        For Each Rw As DataRow In dsplan.Tables(ManifestDataHolder.GetString2(12130)).Rows
            If Convert.ToString(Rw(ManifestDataHolder.GetString2(135666))) = code Then Return True
        Next
        Return False
    End Function
    ''' <summary>
    ''' Both branches check a blank name first, then check for a duplicate, then send parameters
    ''' through SerializeCommand. The list is refreshed only when the result counts as success;
    ''' otherwise the connection status text is shown.
    ''' </summary>
    Private Sub Save_Data(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Save.Click
        If StringConverter2.AsString(txt_Name.Text) = "" Then
            Dim dres As DialogResult = MessageBox.Show(ManifestDataHolder.GetString2(430495))
            Dim bl As Boolean = txt_Name.Focus()
            Exit Sub
        End If
        Objschema.InitialiseConn(AppSettings.Connection, AppSettings.ConnectionString & AppSettings.SourcePath, AppPaths2.StartupPath(), EnumLookup.GetInt(310544))
        Dim Sqlcmd As New OleDbCommand
        Dim Sql0 As String
        Dim Des As OleDbParameter
        Dim Typ As OleDbParameter
        Dim Cod As OleDbParameter
        If isAdd Then
            ' The filter joins the name with idAdd, so the duplicate test depends on the current
            ' row id. A count above the lookup blocks the save.
            If dsplan.Tables(ManifestDataHolder.GetString2(12130)).Select(ManifestDataHolder.GetString2(382739) & SessionState.ToStr(StringConverter2.AsString(txt_Name.Text)) & ManifestDataHolder.GetString2(430558) & IndexBoxer.ToText(idAdd)).Length > EnumLookup.GetInt(310548) Then
                Dim dres As DialogResult = MessageBox.Show(ManifestDataHolder.GetString2(430679))
                Dim bl As Boolean = txt_Name.Focus()
                Exit Sub
            End If
            ' The row id is appended to the command text itself, while the name and type go in as
            ' parameters.
            Sql0 = ManifestDataHolder.GetString2(430794) & IndexBoxer.ToText(idAdd)
            ' With OleDb, parameters bind by position, so the order they are added in has to match
            ' the placeholders in the command text.
            Des = Sqlcmd.Parameters.AddWithValue(ManifestDataHolder.GetString2(218258), StringConverter2.AsString(txt_Name.Text))
            Typ = Sqlcmd.Parameters.AddWithValue(ManifestDataHolder.GetString2(21383), cmb_Type.SelectedIndex)
            ' This branch counts as success if the returned count beats the constant or if the
            ' status text is empty, so an empty status alone is enough.
            If DoubleConverter.ToDouble(Objschema.ExecuteNonQueryNew(AppSettings.Connection, Sql0, AppSettings.ConnectionStatus, SessionState.SerializeCommand(Sqlcmd))) > EnumLookup.GetConstant(310552) Or StringConverter2.AsString(AppSettings.ConnectionStatus) = "" Then
                GetData()
                ShowData()
                txt_Name.Text = ""
                ' Resets the mode and id, the same way Btn_Clear_Click does.
                isAdd = EnumLookup.GetInt(310568) <> 0
                idAdd = EnumLookup.GetInt(310572)
                btn_Save.Text = ManifestDataHolder.GetString2(26170)
                Exit Sub
            End If
            Dim _no As DialogResult = MessageBox.Show(AppSettings.ConnectionStatus)
        Else
            ' This filter has no row id in it, so any existing row with the same name blocks the
            ' save.
            If dsplan.Tables(ManifestDataHolder.GetString2(12130)).Select(ManifestDataHolder.GetString2(382739) & SessionState.ToStr(StringConverter2.AsString(txt_Name.Text)) & ManifestDataHolder.GetString2(430932)).Length > EnumLookup.GetInt(310576) Then
                Dim dres As DialogResult = MessageBox.Show(ManifestDataHolder.GetString2(430679))
                Dim bl As Boolean = txt_Name.Focus()
                Exit Sub
            End If
            Dim Stag0 As String = ManifestDataHolder.GetString2(431035)
            Des = Sqlcmd.Parameters.AddWithValue(ManifestDataHolder.GetString2(218258), StringConverter2.AsString(txt_Name.Text))
            ' The next code starts from the count of listed rows plus an offset and is raised past
            ' any code already in the cached table; for example, 7 listed rows start from 7 plus that offset.
            Dim Cnt As Integer = Lst_Plans.Items.Count + EnumLookup.GetInt(310580)
            ' Each pass tries the next number. For example, if the codes for Cnt and Cnt+1 are
            ' both in the table, the loop stops at Cnt+2.
            Do While CodeInUse(ManifestDataHolder.GetString2(12799) & IndexBoxer.ToText(Cnt) & ManifestDataHolder.GetString2(431257))
                Cnt = Cnt + 1
            Loop
            Cod = Sqlcmd.Parameters.AddWithValue(ManifestDataHolder.GetString2(135666), ManifestDataHolder.GetString2(12799) & IndexBoxer.ToText(Cnt) & ManifestDataHolder.GetString2(431257))
            ' Typ here holds a different parameter from the other branch. The combo index goes in
            ' through Rdd0 instead.
            Typ = Sqlcmd.Parameters.AddWithValue(ManifestDataHolder.GetString2(351251), ManifestDataHolder.GetString2(385892))
            Dim Rdd0 As OleDbParameter = Sqlcmd.Parameters.AddWithValue(ManifestDataHolder.GetString2(21383), cmb_Type.SelectedIndex)
            ' Here only the returned count decides success, and on success the mode and id are
            ' left unchanged.
            If DoubleConverter.ToDouble(Objschema.ExecuteNonQueryNew(AppSettings.Connection, Stag0, AppSettings.ConnectionStatus, SessionState.SerializeCommand(Sqlcmd))) > EnumLookup.GetConstant(310584) Then
                GetData()
                ShowData()
                txt_Name.Text = ""
                Exit Sub
            End If
            Dim _no As DialogResult = MessageBox.Show(AppSettings.ConnectionStatus)
        End If
    End Sub
    ''' <summary>
    ''' Does not call InitialiseConn itself. On failure the old table stays in place, because
    ''' removal only happens after the query returns.
    ''' </summary>
    Public Sub GetData()
        Try
            Dim Addata As DataTable = Objschema.GetDataTableNew1(AppSettings.Connection, ManifestDataHolder.GetString2(11584), AppSettings.ConnectionStatus)
            Addata.TableName = ManifestDataHolder.GetString2(12130)
            If dsplan.Tables.Contains(ManifestDataHolder.GetString2(12130)) Then
                dsplan.Tables.Remove(ManifestDataHolder.GetString2(12130))
                dsplan.AcceptChanges()
            End If
            dsplan.Tables.Add(Addata)
            dsplan.AcceptChanges()
        Catch ex As Exception
            Dim dr As DialogResult = MessageBox.Show(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Sets the default type before any data is shown.
    ''' </summary>
    Private Sub FrmPurpose_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            cmb_Type.SelectedIndex = EnumLookup.GetInt(310592)
            ' A dataset is built here only when Sendoption was not called. Load never reloads the
            ' table, so if it is missing, ShowData shows the error and the list stays empty.
            If dsplan Is Nothing Then
                Objschema.InitialiseConn(AppSettings.Connection, AppSettings.ConnectionString & AppSettings.SourcePath, AppPaths2.StartupPath(), EnumLookup.GetInt(310596))
                dsplan = Objschema.GetGenerateDataSet(AppSettings.Connection, AppSettings.ConnectionStatus)
            End If
            ShowData()
        Catch ex As Exception
            Dim dr As DialogResult = MessageBox.Show(ex.Message)
        End Try
    End Sub
    Private Sub Lst_Plans_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Lst_Plans.KeyDown
        ' Needs Control plus one key, with Shift and Alt in states given by lookups. And evaluates
        ' every part, without short-circuiting.
        If e.Control And CInt(e.KeyCode) = EnumLookup.GetInt(310600) And e.Shift = CBool(EnumLookup.GetInt(310604)) And e.Alt = CBool(EnumLookup.GetInt(310608)) Then
            If Lst_Plans.SelectedItems.Count > EnumLookup.GetInt(310612) Then
                If CInt(MessageBox.Show(ManifestDataHolder.GetString2(431340) & Lst_Plans.SelectedItems(EnumLookup.GetInt(310616)).SubItems(EnumLookup.GetInt(310620)).Text & ManifestDataHolder.GetString2(431397), ManifestDataHolder.GetString2(5520), CType(EnumLookup.GetInt(310624), MessageBoxButtons), CType(EnumLookup.GetInt(310628), MessageBoxIcon))) = EnumLookup.GetInt(310632) Then
                    ' The key is taken from a column of the selected item, passed through
                    ' TextConverter.Normalize, and joined straight into the command text, with no
                    ' parameters.
                    Dim Sql1 As String = ManifestDataHolder.GetString2(384041) & TextConverter.Normalize(Lst_Plans.SelectedItems(EnumLookup.GetInt(310636)).SubItems(EnumLookup.GetInt(310640)).Text)
                    ' Unlike the save branches, a delete needs both a count above the lookup and
                    ' an empty status before the list reloads.
                    If Objschema.ExecuteNonQueryNew(AppSettings.Connection, Sql1, AppSettings.ConnectionStatus, Nothing) > EnumLookup.GetInt(310644) And StringConverter2.AsString(AppSettings.ConnectionStatus) = "" Then
                        GetData()
                        ShowData()
                        Exit Sub
                    End If
                    ' On failure the cached table and the list are left as they were.
                    Dim res As DialogResult = MessageBox.Show(ManifestDataHolder.GetString2(431498) & Lst_Plans.SelectedItems(EnumLookup.GetInt(310660)).SubItems(EnumLookup.GetInt(310664)).Text & ManifestDataHolder.GetString2(12688), ManifestDataHolder.GetString2(49885), CType(EnumLookup.GetInt(310668), MessageBoxButtons), CType(EnumLookup.GetInt(310672), MessageBoxIcon))
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Uses the first selected item. The id column goes through NumberConverter.Format and then
    ''' CInt, so text CInt cannot convert throws here.
    ''' </summary>
    Private Sub Lst_Plans_MouseClick(ByVal sender As Object, ByVal e As MouseEventArgs) Handles Lst_Plans.MouseClick
        If Lst_Plans.SelectedItems.Count > EnumLookup.GetInt(310676) Then
            isAdd = EnumLookup.GetInt(310680) <> 0
            btn_Save.Text = ManifestDataHolder.GetString2(96331)
            txt_Name.Text = Lst_Plans.SelectedItems(EnumLookup.GetInt(310684)).SubItems(EnumLookup.GetInt(310688)).Text
            cmb_Type.SelectedValue = Lst_Plans.SelectedItems(EnumLookup.GetInt(310692)).SubItems(EnumLookup.GetInt(310696)).Text
            idAdd = CInt(NumberConverter.Format(Lst_Plans.SelectedItems(EnumLookup.GetInt(310700)).SubItems(EnumLookup.GetInt(310704)).Text))
        End If
    End Sub
    ''' <summary>
    ''' Puts the form back into the same mode a successful isAdd save leaves it in, and also resets
    ''' the type index.
    ''' </summary>
    Private Sub Btn_Clear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Clear.Click
        idAdd = EnumLookup.GetInt(310708)
        isAdd = EnumLookup.GetInt(310712) <> 0
        txt_Name.Text = ""
        cmb_Type.SelectedIndex = EnumLookup.GetInt(310716)
        btn_Save.Text = ManifestDataHolder.GetString2(26170)
        Dim bl As Boolean = txt_Name.Focus()
    End Sub
    Private Sub Btn_Close_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Close.Click
        Me.Close()
    End Sub
End Class
