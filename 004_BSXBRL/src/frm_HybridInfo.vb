' Lets the user list, add, rename and delete named entries tied to one table name and role,
' working against a remote store through RemoteServer. The caller hands over the shared DataSet,
' the table name and the role through Sendoption before the form loads. Load fetches rows only
' when no DataSet was passed, builds a separate snapshot in ds_Curr and fills the list view.
' Clicking a row switches Save into edit mode, Save then updates or inserts, and a key shortcut
' deletes once chkfloorparams approves; each successful write refetches through GetData and
' redraws through DisplaySelected.
Imports RemoteClass
Imports System.Data.OleDb
Imports App
Public Class frm_HybridInfo
    ''' <summary>
    ''' ds holds the caller's DataSet reference, so GetData swapping its table is visible to the
    ''' caller too; ds_Curr is a private snapshot read only by chkfloorparams.
    ''' </summary>
    Dim ds, ds_Curr As DataSet
    Dim remote As New RemoteServer
    ''' <summary>
    ''' Edit_Mode and idx_editrow form the edit state: Mouse_Click sets them, btn_Clear_Click and a
    ''' successful edit reset them, and btn_Save_Click reads them to choose update or insert and
    ''' which row to update.
    ''' </summary>
    Dim Edit_Mode As Boolean = EnumLookup.GetInt(233648) <> 0
    Dim idx_editrow As Integer = EnumLookup.GetInt(233652)
    Dim tblname As String = ""
    Dim roleName As String = ""

    ''' <summary>
    ''' Call before the form is shown, because Load builds its queries from tblname and roleName;
    ''' without it both stay empty and ds stays Nothing, so Load fetches the rows itself.
    ''' </summary>
    Sub Sendoption(ByVal ds As DataSet, ByVal tbName As String, ByVal RolName As String)
        Me.ds = ds
        tblname = tbName
        roleName = RolName
    End Sub

    Private Sub frm_NDCategoryEffludent_Load()
        ' Rebuilds ds_Curr from scratch on each call, dropping any earlier snapshot, so it
        ' reflects the store at that moment; it runs at load and after each insert, but not after
        ' edits or deletes.
        remote.InitialiseConn(AppSettings.Connection, AppSettings.ConnectionString & AppSettings.SourcePath, AppPaths2.ServerPath(), EnumLookup.GetInt(233220))
        Dim dt As DataTable = remote.GetDataTableNew1(AppSettings.Connection, ManifestDataHolder.GetString2(382542), AppSettings.ConnectionStatus)
        dt.TableName = ManifestDataHolder.GetString2(12130)
        ds_Curr = New DataSet()
        ds_Curr.Tables.Add(dt)
        ds_Curr.AcceptChanges()
    End Sub

    Private Function GetNextAbstractName(ByVal Abs As String) As String
        Dim CompStr = Abs
        Dim splstr() As String = {ManifestDataHolder.GetString2(12799)}
        ' Splits on a separator string, dropping empty pieces, keeps only pieces that contain a
        ' marker text, and returns the piece at a fixed position only when more pieces than a
        ' threshold remain; otherwise the result is "" and enters the caller's filter empty.
        Dim rsplit = CompStr.Split(splstr, StringSplitOptions.RemoveEmptyEntries)
        Dim itemsArray As IEnumerable(Of String) = rsplit.Where(Function(s) s.Contains(ManifestDataHolder.GetString2(75870)))
        Dim ls = itemsArray.Select(Function(s) s).ToList()
        If ls.Count > EnumLookup.GetInt(233236) Then
            Return ls(EnumLookup.GetInt(233240))
        Else
            Return ""
        End If
    End Function

    ''' <summary>
    ''' The caller offers deletion only when this returns True. Any exception, such as no selection
    ''' or no matching row, is logged and returns False, so deletion is not offered.
    ''' </summary>
    Private Function chkfloorparams() As Boolean
        Try
            Dim dt As DataTable = ds_Curr.Tables(EnumLookup.GetInt(233244))

            Dim strSQL As String = ManifestDataHolder.GetString2(28053) & Lst_Plans.SelectedItems(EnumLookup.GetInt(233248)).SubItems(EnumLookup.GetInt(233252)).Text

            If strSQL Is Nothing Then
                strSQL = ""
            End If

            ' Indexing the Select result throws when no snapshot row matches the selected item,
            ' and the Catch below turns that into False.
            Dim dr As DataRow = dt.Select(strSQL)(EnumLookup.GetInt(233256))
            Dim existingdr() As DataRow = FormRegistry.MainForm.ds_AllTables.Tables(EnumLookup.GetInt(233260)).Select(ManifestDataHolder.GetString2(28257) & SessionState.ToStr(tblname) & ManifestDataHolder.GetString2(12688))

            Dim strfilter As String = SessionState.Clean(dr(ManifestDataHolder.GetString2(135666)))
            ' The given character is trimmed from both ends, then Val reads only leading digits:
            ' "12x" gives 12, while text still starting with a non-digit gives 0.
            Dim nameadded As String = CStr(Val(strfilter.Trim(ChrW(EnumLookup.GetInt(233272)))))
            For i As Integer = EnumLookup.GetInt(233280) To existingdr.Length - EnumLookup.GetInt(233276) Step EnumLookup.GetInt(233296)
                ' For each main-form row with this table name, an abstract name is derived from
                ' its stored text and the snapshot is searched for a row pairing that name with
                ' this entry's number; the first hit decides the result.
                If ds_Curr.Tables(EnumLookup.GetInt(233284)).Select(ManifestDataHolder.GetString2(75898) & SessionState.ToStr(GetNextAbstractName(SessionState.Clean(existingdr(i)(ManifestDataHolder.GetString2(21113))))) & ManifestDataHolder.GetString2(382585) & nameadded).Length > EnumLookup.GetInt(233288) Then

                    Return EnumLookup.GetInt(233292) <> 0
                End If
            Next
        Catch ex As Exception
            SessionState.ShowError(ex.Message)
            Return False
        End Try

        Return EnumLookup.GetInt(233300) <> 0
    End Function

    ''' <summary>
    ''' Any error is swallowed, leaving the list empty or partly filled with no message.
    ''' </summary>
    Private Sub DisplaySelected()
        Try
            Lst_Plans.Items.Clear()

            Dim gg As Integer = EnumLookup.GetInt(233304)

            ' Only rows for the current table name are shown, in the given sort order; the first
            ' column is a running counter, not data, so numbers shift after a delete.
            For Each drset As DataRow In ds.Tables(ManifestDataHolder.GetString2(12130)).Select(ManifestDataHolder.GetString2(382616) & SessionState.QuoteValue(tblname) & ManifestDataHolder.GetString2(12688), ManifestDataHolder.GetString2(382671))
                gg = gg + EnumLookup.GetInt(233312)
                Dim newDelrow As ListViewItem = New ListViewItem(gg.ToString())

                Dim nameitem As ListViewItem.ListViewSubItem = newDelrow.SubItems.Add(SessionState.Clean(drset(ManifestDataHolder.GetString2(21383))))
                Dim objSubItem As ListViewItem.ListViewSubItem = newDelrow.SubItems.Add(SessionState.Clean(drset(ManifestDataHolder.GetString2(135666))))
                Dim objSubEleItem As ListViewItem.ListViewSubItem = newDelrow.SubItems.Add(SessionState.Clean(drset(ManifestDataHolder.GetString2(26016))))
                Lst_Plans.Items.Add(newDelrow)
            Next

        Catch ex As Exception
        End Try
    End Sub


    Private Sub btn_Save_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Save.Click
        ' Blank or whitespace-only names are rejected before any connection is opened.
        If Trim(txt_Name.Text) = "" Then
            Dim dr As DialogResult = MessageBox.Show(ManifestDataHolder.GetString2(382684))
            Dim ss As Boolean = txt_Name.Focus()
            Exit Sub
        End If

        Try
            remote.InitialiseConn(AppSettings.Connection, AppSettings.ConnectionString & AppSettings.SourcePath, AppPaths2.ServerPath(), EnumLookup.GetInt(233324))
            Dim cmd As OleDbCommand = New OleDbCommand()

            If Edit_Mode Then
                Dim dt As DataTable = ds.Tables(ManifestDataHolder.GetString2(12130))
                ' The filter leaves out the row being edited by its idx_editrow key, so keeping
                ' the same name on that row is not a duplicate.
                Dim dr_check() As DataRow = dt.Select(ManifestDataHolder.GetString2(382739) & SessionState.ToStr(Trim(txt_Name.Text)) & ManifestDataHolder.GetString2(360557) & SessionState.ToStr(tblname) & ManifestDataHolder.GetString2(146502) & idx_editrow.ToString())

                If dr_check.Length > EnumLookup.GetInt(233356) Then
                    Dim dr As DialogResult = MessageBox.Show(ManifestDataHolder.GetString2(382766))
                    Dim ss As Boolean = txt_Name.Focus()
                    Exit Sub
                End If

                Dim strSQL As String = ManifestDataHolder.GetString2(382871) & idx_editrow.ToString()
                ' The new name is the only parameter; the row key is joined into the statement
                ' text.
                Dim pramHybridName As OleDbParameter = cmd.Parameters.AddWithValue(ManifestDataHolder.GetString2(21383), Trim(txt_Name.Text))

                ' Success is a returned count above the threshold or an empty status string;
                ' afterwards the form returns to insert mode.
                If CDbl(remote.ExecuteNonQueryNew(AppSettings.Connection, strSQL, AppSettings.ConnectionStatus, SessionState.CommandToBytes(cmd))) > EnumLookup.GetConstant(233360) Or Trim(AppSettings.ConnectionStatus) = "" Then
                    GetData()
                    DisplaySelected()
                    txt_Name.Text = ""
                    Edit_Mode = EnumLookup.GetInt(233376) <> 0
                    idx_editrow = EnumLookup.GetInt(233380)
                    btn_Save.Text = ManifestDataHolder.GetString2(26170)
                Else
                    Dim dMsgBox As DialogResult = MessageBox.Show(AppSettings.ConnectionStatus)
                End If
            Else
                Dim dt As DataTable = ds.Tables(ManifestDataHolder.GetString2(12130))
                ' Same name check as in edit mode, but with no row excluded because none is being
                ' edited.
                Dim dr_check() As DataRow = dt.Select(ManifestDataHolder.GetString2(382739) & SessionState.ToStr(Trim(txt_Name.Text)) & ManifestDataHolder.GetString2(360557) & SessionState.ToStr(tblname) & ManifestDataHolder.GetString2(12688))
                If dr_check.Length > EnumLookup.GetInt(233408) Then
                    Dim dr As DialogResult = MessageBox.Show(ManifestDataHolder.GetString2(382958))
                    Dim ss As Boolean = txt_Name.Focus()
                    Exit Sub
                End If

                Dim ind As Integer = EnumLookup.GetInt(233412)

                Dim objHasgIDs = New ArrayList
                ' Collects the numeric part of every existing ID for this table, parsed the same
                ' trim-then-Val way as in chkfloorparams.
                For Each dr As DataRow In ds.Tables(ManifestDataHolder.GetString2(12130)).Select(ManifestDataHolder.GetString2(382616) & SessionState.QuoteValue(tblname) & ManifestDataHolder.GetString2(12688), ManifestDataHolder.GetString2(382671))
                    Dim strfilter As String = SessionState.Clean(dr(ManifestDataHolder.GetString2(135666)))
                    ind = CInt(Val(strfilter.Trim(ChrW(EnumLookup.GetInt(233428)))))
                    Dim resarray As Integer = objHasgIDs.Add(ind)

                Next

                ' The new number is the largest existing one plus a step, e.g. existing 3 and 7
                ' give 7 plus the step; with no rows ind keeps its starting value and only the
                ' step is added.
                If objHasgIDs.Count > EnumLookup.GetInt(233436) Then
                    ind = objHasgIDs.Cast(Of Integer)().Max()
                End If

                ind = ind + EnumLookup.GetInt(233440)
                Dim ind1 As Integer = ind
                ' Aborts without writing when the computed number is already among the collected
                ' ones.
                If objHasgIDs.Contains(ind1) Then
                    Dim dressp As DialogResult = MessageBox.Show(ManifestDataHolder.GetString2(383073) & CStr(ind - EnumLookup.GetInt(233456)) & ManifestDataHolder.GetString2(383108) & CStr(ind) & ManifestDataHolder.GetString2(383121), ManifestDataHolder.GetString2(383170))
                    Exit Sub
                End If

                Dim strSQL As String = ManifestDataHolder.GetString2(383195)
                ' Keep this order, since OleDb matches parameters by position, not by name; the ID
                ' value joins a prefix, the new number, a separator and the table name.
                Dim pramAbstractName As OleDbParameter = cmd.Parameters.AddWithValue(ManifestDataHolder.GetString2(218258), ManifestDataHolder.GetString2(345221))
                Dim pramIDs As OleDbParameter = cmd.Parameters.AddWithValue(ManifestDataHolder.GetString2(135666), ManifestDataHolder.GetString2(12799) & ind.ToString() & ManifestDataHolder.GetString2(126228) & tblname)
                Dim pramTableName As OleDbParameter = cmd.Parameters.AddWithValue(ManifestDataHolder.GetString2(351251), tblname)
                Dim pramHybridName As OleDbParameter = cmd.Parameters.AddWithValue(ManifestDataHolder.GetString2(21383), Trim(txt_Name.Text))
                Dim pramRolName As OleDbParameter = cmd.Parameters.AddWithValue(ManifestDataHolder.GetString2(330742), roleName)

                ' Unlike the edit path, insert success depends only on the returned count, not on
                ' the status string.
                If CDbl(remote.ExecuteNonQueryNew(AppSettings.Connection, strSQL, AppSettings.ConnectionStatus, SessionState.CommandToBytes(cmd))) > EnumLookup.GetConstant(233472) Then
                    GetData()
                    DisplaySelected()
                    txt_Name.Text = ""
                    ' The snapshot is rebuilt so the usage check finds the new row when it is deleted.
                    frm_NDCategoryEffludent_Load()
                Else
                    Dim dMsgBox As DialogResult = MessageBox.Show(AppSettings.ConnectionStatus)
                End If
            End If
            ' Reached after both paths unless an early Exit Sub ran, returning focus for the next
            ' entry.
            Dim ss1 As Boolean = txt_Name.Focus()
        Catch ex As Exception
            SessionState.ShowError(ManifestDataHolder.GetString2(383471) & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Replaces the named table inside ds with a fresh query filtered by role and table name; the
    ''' old table is removed only after the fetch returns, so a fetch that throws leaves it in
    ''' place.
    ''' </summary>
    Sub GetData()
        Try
            Dim dt As DataTable = remote.GetDataTableNew1(AppSettings.Connection, ManifestDataHolder.GetString2(383520) & SessionState.ToStr(roleName) & ManifestDataHolder.GetString2(383650) & SessionState.ToStr(tblname) & ManifestDataHolder.GetString2(12688), AppSettings.ConnectionStatus)
            dt.TableName = ManifestDataHolder.GetString2(12130)
            If ds.Tables.Contains(ManifestDataHolder.GetString2(12130)) Then
                ds.Tables.Remove(ManifestDataHolder.GetString2(12130))
                ds.AcceptChanges()
            End If
            ds.Tables.Add(dt)
            ds.AcceptChanges()

        Catch ex As Exception
            Dim dr As DialogResult = MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Runs the fixed load order: rows if none were supplied, then the ds_Curr snapshot, then the
    ''' status check, then the list.
    ''' </summary>
    Private Sub frm_CustomKey_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Try
            If ds Is Nothing Then
                remote.InitialiseConn(AppSettings.Connection, AppSettings.ConnectionString & AppSettings.SourcePath, AppPaths2.ServerPath(), EnumLookup.GetInt(233504))
                ' Fills ds only when the caller supplied none through Sendoption.
                remote.GetDataSet(AppSettings.Connection, ManifestDataHolder.GetString2(383749) & SessionState.ToStr(roleName) & ManifestDataHolder.GetString2(383650) & SessionState.ToStr(tblname) & ManifestDataHolder.GetString2(12688), AppSettings.ConnectionStatus, ds, ManifestDataHolder.GetString2(12130))
            End If

            frm_NDCategoryEffludent_Load()
            ' A failed fetch does not throw; it leaves its message in the status.
            If Trim(AppSettings.ConnectionStatus) <> "" Then
                Dim dMsgBox As DialogResult = MessageBox.Show(AppSettings.ConnectionStatus)
            End If

            DisplaySelected()
        Catch ex As Exception
            Dim dr As DialogResult = MessageBox.Show(ex.Message)
        End Try

    End Sub

    Private Sub CK_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Lst_Plans.KeyDown
        ' Acts only on Control plus one key, with Shift and Alt each required to match a set
        ' state, so other modifier combinations are ignored.
        If e.Control And CInt(e.KeyCode) = EnumLookup.GetInt(233532) And e.Shift = (EnumLookup.GetInt(233536) <> 0) And e.Alt = (EnumLookup.GetInt(233540) <> 0) Then
            If Lst_Plans.SelectedItems.Count > EnumLookup.GetInt(233544) Then
                If chkfloorparams() Then
                    If CInt(MessageBox.Show(ManifestDataHolder.GetString2(383879) & Lst_Plans.SelectedItems(EnumLookup.GetInt(233548)).SubItems(EnumLookup.GetInt(233552)).Text & ManifestDataHolder.GetString2(383938), ManifestDataHolder.GetString2(5520), CType(EnumLookup.GetInt(233556), MessageBoxButtons), CType(EnumLookup.GetInt(233560), MessageBoxIcon))) = EnumLookup.GetInt(233564) Then
                        ' The selected item's key text goes through TextConverter.Normalize and is
                        ' joined into the statement; no command parameters are sent.
                        Dim sql As String = ManifestDataHolder.GetString2(384041) & TextConverter.Normalize(Lst_Plans.SelectedItems(EnumLookup.GetInt(233568)).SubItems(EnumLookup.GetInt(233572)).Text)
                        ' On success btn_Clear_Click resets the edit state so the deleted row
                        ' cannot stay the target of the next Save.
                        If remote.ExecuteNonQueryNew(AppSettings.Connection, sql, AppSettings.ConnectionStatus, Nothing) > EnumLookup.GetInt(233576) Or Trim(AppSettings.ConnectionStatus) = "" Then
                            GetData()
                            DisplaySelected()
                            btn_Clear_Click(Nothing, Nothing)
                        Else
                            ' The selection is still intact here because no refresh ran on
                            ' failure.
                            Dim dMsgBox As DialogResult = MessageBox.Show(ManifestDataHolder.GetString2(384100) & Lst_Plans.SelectedItems(EnumLookup.GetInt(233592)).SubItems(EnumLookup.GetInt(233596)).Text & ManifestDataHolder.GetString2(12688), ManifestDataHolder.GetString2(49885), CType(EnumLookup.GetInt(233600), MessageBoxButtons), CType(EnumLookup.GetInt(233604), MessageBoxIcon))
                        End If
                    End If
                Else

                    ' Shown whenever chkfloorparams returns False, including when it failed with
                    ' an error it already reported.
                    Dim dMsgBox As DialogResult = MessageBox.Show(ManifestDataHolder.GetString2(384149), ManifestDataHolder.GetString2(5520), CType(EnumLookup.GetInt(233608), MessageBoxButtons), CType(EnumLookup.GetInt(233612), MessageBoxIcon))
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Any click while a row is selected enters edit mode, copying the name and the row key from
    ''' the list's subitems as the target of the next Save.
    ''' </summary>
    Private Sub Mouse_Click(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Lst_Plans.MouseClick
        If Lst_Plans.SelectedItems.Count > EnumLookup.GetInt(233616) Then
            Edit_Mode = EnumLookup.GetInt(233620) <> 0


            btn_Save.Text = ManifestDataHolder.GetString2(96331)

            txt_Name.Text = Lst_Plans.SelectedItems(EnumLookup.GetInt(233624)).SubItems(EnumLookup.GetInt(233628)).Text

            ' Val yields 0 for text without leading digits, which then becomes the key the update
            ' uses.
            idx_editrow = CInt(Val(Lst_Plans.SelectedItems(EnumLookup.GetInt(233632)).SubItems(EnumLookup.GetInt(233636)).Text))

        End If

    End Sub

    ''' <summary>
    ''' Also called after a delete with Nothing arguments; neither argument is read.
    ''' </summary>
    Private Sub btn_Clear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Clear.Click

        idx_editrow = EnumLookup.GetInt(233640)

        Edit_Mode = EnumLookup.GetInt(233644) <> 0

        txt_Name.Text = ""

        btn_Save.Text = ManifestDataHolder.GetString2(26170)
        Dim amh As Boolean = txt_Name.Focus()
    End Sub

    Private Sub btn_Cancel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_Close.Click
        Me.Close()
    End Sub

End Class
