' Keeps the HeadMaster table of headings as a parent/child hierarchy. A tree shows each heading
' with its descendants, a pick list chooses the parent, and a form inserts, updates or deletes one
' row through ob_OrgServer. After each successful write the whole table is reloaded into
' ObjRecoredSet, and the tree and list are rebuilt from it. Tree node and list item Tags carry a
' row's Q_NameK, and a row's Q_Name is matched against those keys to find its children. SendOption
' must run before the form loads if it is to preselect a row or switch on study mode; in study
' mode a successful edit hands the name back through AppSettings.ColorName and closes the form.
Imports System.Data.OleDb
Imports App

Public Class frm_GroupMaster
    Dim ob_OrgServer As New RemoteClass.RemoteServer
    ''' <summary>
    ''' Local copy of the HeadMaster table. Every lookup, validation and rebuild on this form reads
    ''' it, so it must be loaded before any of them runs.
    ''' </summary>
    Dim ObjRecoredSet As DataSet
    ''' <summary>
    ''' Set by Delete, Back or a selection in txt_Under so that the next TextChanged refilters the
    ''' pick list once.
    ''' </summary>
    Dim bln_HasData As Boolean = False
    ''' <summary>
    ''' False means the save button inserts a new row; True means it updates the row whose FID is
    ''' int_HitID.
    ''' </summary>
    Dim bln_isAddThere As Boolean = False
    Dim int_HitID As Integer = 0
    ''' <summary>
    ''' Tree node to reselect after the tree is rebuilt; trv_Grps_Filli and doddrld set it from
    ''' lcs_nodename.
    ''' </summary>
    Dim lcs_selnode As TreeNode
    Dim lcs_nodename As String
    Dim bln_studyMode As Boolean = False
    ''' <summary>
    ''' String keys of the clicked subtree, collected by CollectNodeKeys. lst_Grp_Filli leaves these
    ''' rows out of the pick list.
    ''' </summary>
    Dim ckdhe As ArrayList

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Btn_save.Click
        ' Validation runs first in both branches, so nothing is sent to the server while a
        ' required field is empty or a name is duplicated.
        If bln_isAddThere = False Then
            If ChkRequiredFiel() = False Then Exit Sub
            Dim lcs_aj As Boolean = saveData()

            Exit Sub

        Else
            If ChkRequiredFiel() = False Then Exit Sub
            Dim lcs_aj As Boolean = Editdata()
            Exit Sub


        End If
    End Sub
    ''' <summary>
    ''' Stores the row id as both the edit target and, as text, the Q_Name value that trv_Grps_Filli
    ''' matches to pick lcs_selnode during Load. A True opentype turns on study mode.
    ''' </summary>
    Public Sub SendOption(idd As Integer, Optional opentype As Boolean = False)
        int_HitID = idd
        lcs_nodename = CStr(idd)
        bln_studyMode = opentype
    End Sub
    ''' <summary>
    ''' Returns P_Name of the row whose FID equals ID, or an empty string when no row matches; for
    ''' example, ID "12" gives the name of the row with FID 12.
    ''' </summary>
    Private Function FName(ID As String) As String
        Dim temp() As DataRow = ObjRecoredSet.Tables("HeadMaster").Select("FID='" & ID & "'")

        If temp.Length > 0 Then
            Return temp(0)("P_Name")
        Else
            Return ""
        End If
    End Function
    ''' <summary>
    ''' Puts the form into update mode for the selected node. Its Tag is used as the FID, and the
    ''' row's parent name, parent key and Q_Gname are loaded into the fields.
    ''' </summary>
    Private Sub fill_form()
        bln_isAddThere = True
        int_HitID = CInt(trv_Grps.SelectedNode.Tag)
        Dim di_temp() As DataRow = ObjRecoredSet.Tables("HeadMaster").Select("FID=" & int_HitID)
        If di_temp.Length > 0 Then
            Dim DR As DataRow = di_temp(0)
            txt_DName.Text = DR("P_Name")
            txt_Under.Text = FName(Val(Trim(DR("Q_Name"))))
            txt_Under.Tag = Val(CStr(DR("Q_Name")))
            ' Q_Gname is read as a number and used directly as the combo index.
            cmb.SelectedIndex = CInt(Val(CStr(DR("Q_Gname"))))

        End If
    End Sub
    ''' <summary>
    ''' Builds an insert from the form fields and sends it to the server, then reloads and redraws
    ''' everything. OleDb parameters are bound by position, so the AddWithValue order must match the
    ''' placeholder order in StrSQL.
    ''' </summary>
    Private Function saveData() As Boolean
        Dim OBJCOM As New OleDbCommand
        Dim P_Name As OleDbParameter = OBJCOM.Parameters.AddWithValue("@P_Name", txt_DName.Text)

        ' P_LName is stored with the same text as P_Name.
        Dim P_LName As OleDbParameter = OBJCOM.Parameters.AddWithValue("@P_LName", txt_DName.Text)


        Dim Q_Name As OleDbParameter = OBJCOM.Parameters.AddWithValue("@Q_Name", txt_Under.Text)
        Dim QNameK As OleDbParameter = OBJCOM.Parameters.AddWithValue("@Q_NameK", txt_Under.Tag)
        Dim Q_GName As OleDbParameter = OBJCOM.Parameters.AddWithValue("@Q_GName", cmb.SelectedIndex)
        ' Combo index 8 or 5 stores P_Type 1; every other index stores 2. For example, index 3
        ' gives 2.
        Dim P_Type As OleDbParameter = OBJCOM.Parameters.AddWithValue("@P_Type", IIf(cmb.SelectedIndex = 8 Or cmb.SelectedIndex = 5, 1, 2))
        Dim uerID As OleDbParameter = OBJCOM.Parameters.AddWithValue("@Created_LoginID", "0")
        Dim StrSQL As String = "Insert Into HeadMaster(P_Name,P_LName,Q_Name,Q_NameK,Q_GName,P_Type,Created_LoginID)" & _
                      " Select @P_Name,@P_LName,@Q_Name,@Q_NameK,@Q_GName,@P_Type,@Created_LoginID"
        ob_OrgServer.InitialiseConn(AppSettings.Connection, AppSettings.ConnectionString & AppSettings.SourcePath, AppPaths2.MyLoginID(), 0)
        Dim irVal As Integer = CInt(ob_OrgServer.ExecuteNonQueryNew(AppSettings.Connection, StrSQL, AppSettings.ConnectionStatus, SessionState.SerializeCommand(OBJCOM)))
        ' A zero row count or a non-empty status stops here, before any reload, so the form keeps
        ' the entered values.
        If irVal = 0 Or AppSettings.ConnectionStatus <> "" Then
            Exit Function
        End If
        AppSettings.IsHighlighted = True
        txt_View_DoubleClick()
        Try
            ' Sorts every current row by Q_Name and takes the first one's Q_Name as the node to
            ' reselect after the rebuild.
            Dim drw() As DataRow = ObjRecoredSet.Tables("HeadMaster").Select("", "Q_Name", DataViewRowState.CurrentRows)
            If drw.Length > 0 Then
                lcs_nodename = drw(0)("Q_Name")

            End If
        Catch ex As Exception
            ErrorLogger.LogException(ex)
        End Try



        ' The tree must be rebuilt before SelectedNode is set, because lcs_selnode is only
        ' assigned while nodes are built.
        trv_Grps_Filli()
        lst_Grp_Filli("")

        trv_Grps.SelectedNode = lcs_selnode
        trv_Grps.SelectedNode.ExpandAll()
        AddMode()
    End Function
    ''' <summary>
    ''' Same flow as saveData, but it updates the row with FID int_HitID, and the parameter order
    ''' again follows the SET list. Created_LoginID is left unchanged.
    ''' </summary>
    Private Function Editdata() As Boolean
        Dim OBJCOM As New OleDbCommand
        Dim P_Name As OleDbParameter = OBJCOM.Parameters.AddWithValue("@P_Name", txt_DName.Text)

        Dim P_LName As OleDbParameter = OBJCOM.Parameters.AddWithValue("@P_LName", txt_DName.Text)


        Dim Q_Name As OleDbParameter = OBJCOM.Parameters.AddWithValue("@Q_Name", txt_Under.Text)
        Dim QNameK As OleDbParameter = OBJCOM.Parameters.AddWithValue("@Q_NameK", txt_Under.Tag)
        Dim Q_GName As OleDbParameter = OBJCOM.Parameters.AddWithValue("@Q_GName", cmb.SelectedIndex)
        Dim P_Type As OleDbParameter = OBJCOM.Parameters.AddWithValue("@P_Type", IIf(cmb.SelectedIndex = 8 Or cmb.SelectedIndex = 5, 1, 2))

        Dim StrSQL As String = "Update HeadMaster Set P_Name=@P_Name,P_LName=@P_LName,Q_Name=@Q_Name,Q_NameK=@Q_NameK,Q_GName=@Q_GName,P_Type=@P_Type Where FID=" & int_HitID

        ob_OrgServer.InitialiseConn(AppSettings.Connection, AppSettings.ConnectionString & AppSettings.SourcePath, AppPaths2.MyLoginID(), 0)
        Dim irVal As Integer = CInt(ob_OrgServer.ExecuteNonQueryNew(AppSettings.Connection, StrSQL, AppSettings.ConnectionStatus, SessionState.SerializeCommand(OBJCOM)))
        If irVal = 0 Or AppSettings.ConnectionStatus <> "" Then

            Exit Function
        End If
        ' Study mode skips the redraw: it passes the new name out through AppSettings.ColorName
        ' and closes the form.
        If bln_studyMode = True Then
            AppSettings.ColorName = CStr(txt_DName.Text)
            Me.Close()

            Exit Function
        End If
        AppSettings.IsHighlighted = True

        ' During the rebuild, lcs_selnode becomes a node whose row has Q_Name equal to this FID.
        ' If no row has it, the selection stays empty, hence the check below.
        lcs_nodename = CStr(int_HitID)
        txt_View_DoubleClick()
        trv_Grps_Filli()
        lst_Grp_Filli("")

        trv_Grps.SelectedNode = lcs_selnode
        If Not trv_Grps.SelectedNode Is Nothing Then trv_Grps.SelectedNode.ExpandAll()
        AddMode()
    End Function
    ''' <summary>
    ''' Sends a plain DELETE with no serialized command. A zero row count or a non-empty status is
    ''' reported as the heading still having children.
    ''' </summary>
    Private Function DeleteData() As Boolean
        Dim OBJCOM As New OleDbCommand
        Dim StrSQL As String = "DELETE FROM HeadMaster WHERE FID=" & int_HitID
        ob_OrgServer.InitialiseConn(AppSettings.Connection, AppSettings.ConnectionString & AppSettings.SourcePath, AppPaths2.MyLoginID(), 0)
        Dim irVal As Integer = CInt(ob_OrgServer.ExecuteNonQueryNew(AppSettings.Connection, StrSQL, AppSettings.ConnectionStatus, Nothing))
        If irVal = 0 Or AppSettings.ConnectionStatus <> "" Then
            Dim Drr As DialogResult = MessageBox.Show("Cannot delete parent heading. Please delete child headings & try again.")
        Else
            txt_View_DoubleClick()
            trv_Grps_Filli()
            lst_Grp_Filli("")

            AddMode()
        End If

    End Function
    ''' <summary>
    ''' Returns the form to new-entry state. The default parent key is 1, the edit target and
    ''' selection are cleared, and the subtree exclusion list is emptied.
    ''' </summary>
    Private Sub AddMode()
        bln_isAddThere = False
        int_HitID = 0
        Btn_save.Text = "Ne&w"
        txt_DName.Text = ""
        txt_Under.Text = ""
        txt_Under.Tag = 1
        cmb.SelectedIndex = 0
        btn_delete.Visible = False
        lcs_selnode = Nothing
        lcs_nodename = CStr(0)
        ckdhe.Clear()
        bln_studyMode = False
    End Sub
    Private Sub btn_close_Click(sender As Object, e As EventArgs) Handles btn_close.Click
        Me.Close()
    End Sub
    Private Sub txt_View_DoubleClick()
        Try
            ' A fresh DataSet is filled first. If the fetch fails (a non-empty status) or throws,
            ' the previously loaded data is kept.
            Dim ds_New As New DataSet
            ob_OrgServer.InitialiseConn(AppSettings.Connection, AppSettings.ConnectionString & AppSettings.SourcePath, AppPaths2.MyLoginID(), 0)
            ' On success the whole HeadMaster table is replaced, so any rows a caller selected
            ' earlier come from the old DataSet.
            ob_OrgServer.GetDataSet(AppSettings.Connection, "SelDs", AppSettings.ConnectionStatus, ds_New, "HeadMaster")
            If AppSettings.ConnectionStatus = "" Then ObjRecoredSet = ds_New
        Catch ex As Exception
            ErrorLogger.LogException(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Adds every row as a root node, then uses doddrld to hang each row's descendants under it, so
    ''' a child heading also appears under its parent.
    ''' </summary>
    Private Sub trv_Grps_Filli()
        trv_Grps.Nodes.Clear()
        Dim Selstr() As DataRow = ObjRecoredSet.Tables("HeadMaster").Select("")
        For mi_cnt As Integer = 0 To Selstr.Length - 1
            Dim dr As DataRow = Selstr(mi_cnt)

            Dim oitem As TreeNode = New TreeNode(CStr(dr("P_Name")))
            oitem.Tag = Val(CStr(dr("Q_NameK")))
            ' When several rows match, the last one built wins, because later matches overwrite
            ' lcs_selnode.
            If dr("Q_Name") = lcs_nodename Then
                lcs_selnode = oitem
            End If
            Dim int_index As Integer = trv_Grps.Nodes.Add(oitem)
            doddrld(oitem)
        Next
        trv_Grps.Nodes(0).ExpandAll()
    End Sub
    ''' <summary>
    ''' Doubles single quotes for DataTable.Select string literals; for example, O'Neil becomes
    ''' O''Neil.
    ''' </summary>
    Private Function EscapeFilter(ByVal value As String) As String
        Return Replace(value, "'", "''")
    End Function
    ''' <summary>
    ''' With no search text, lists every row sorted by P_Name. With search text, it runs three
    ''' exact-match passes: rows whose Q_Name, then P_Name, then P_LName equals the text. Rows whose
    ''' Q_NameK is in ckdhe are always left out.
    ''' </summary>
    Private Sub lst_Grp_Filli(Optional ByVal strSearch As String = "")
        lst_Grps.Items.Clear()
        If strSearch = "" Then
            Dim Selstr() As DataRow = ObjRecoredSet.Tables("HeadMaster").Select("", "P_Name")
            For mi_cnt As Integer = 0 To Selstr.Length - 1
                Dim dr As DataRow = Selstr(mi_cnt)
                Dim oItem As ListViewItem = New ListViewItem(CStr(dr("P_Name")))
                ' The second column holds Q_Gname, which the selection handlers later copy into
                ' the combo index.
                Dim oSub As ListViewItem.ListViewSubItem = oItem.SubItems.Add(CStr(dr("Q_Gname")))
                oItem.Tag = Val(CStr(dr("Q_NameK")))
                If Not ckdhe.Contains(CStr(dr("Q_NameK"))) Then
                    Dim oAdded As ListViewItem = lst_Grps.Items.Add(oItem)
                End If
            Next
        Else
            Dim o_Keys As New ArrayList
            Dim SelUnder() As DataRow = ObjRecoredSet.Tables("HeadMaster").Select("Q_Name='" & EscapeFilter(strSearch) & "'", "P_Name")
            For mi_cnt As Integer = 0 To SelUnder.Length - 1
                Dim dr As DataRow = SelUnder(mi_cnt)
                Dim oItem As ListViewItem = New ListViewItem(CStr(dr("P_Name")))
                oItem.Tag = Val(CStr(dr("Q_NameK")))
                Dim oSub As ListViewItem.ListViewSubItem = oItem.SubItems.Add(CStr(dr("Q_Gname")))
                ' Every key from the first pass goes into o_Keys, so the later passes skip rows
                ' already found by Q_Name.
                Dim int_Pos As Integer = o_Keys.Add(oItem.Tag)
                If Not ckdhe.Contains(CStr(dr("Q_NameK"))) Then
                    Dim oAdded As ListViewItem = lst_Grps.Items.Add(oItem)
                End If
            Next
            Dim SelName() As DataRow = ObjRecoredSet.Tables("HeadMaster").Select("P_Name='" & EscapeFilter(strSearch) & "'", "P_Name")
            For mi_cnt As Integer = 0 To SelName.Length - 1
                Dim dr As DataRow = SelName(mi_cnt)
                Dim oItem As ListViewItem = New ListViewItem(CStr(dr("P_Name")))
                oItem.Tag = Val(CStr(dr("Q_NameK")))
                Dim oSub As ListViewItem.ListViewSubItem = oItem.SubItems.Add(CStr(dr("Q_Gname")))
                ' Keys are compared as Doubles from Val, so the same heading found by both P_Name
                ' and P_LName is listed once.
                If Not o_Keys.Contains(oItem.Tag) Then
                    Dim int_Pos As Integer = o_Keys.Add(oItem.Tag)
                    If Not ckdhe.Contains(CStr(dr("Q_NameK"))) Then
                        Dim oAdded As ListViewItem = lst_Grps.Items.Add(oItem)
                    End If
                End If
            Next
            Dim SelLName() As DataRow = ObjRecoredSet.Tables("HeadMaster").Select("P_LName='" & EscapeFilter(strSearch) & "'", "P_Name")
            For mi_cnt As Integer = 0 To SelLName.Length - 1
                Dim dr As DataRow = SelLName(mi_cnt)
                Dim oItem As ListViewItem = New ListViewItem(CStr(dr("P_Name")))
                oItem.Tag = Val(CStr(dr("Q_NameK")))
                Dim oSub As ListViewItem.ListViewSubItem = oItem.SubItems.Add(CStr(dr("Q_Gname")))
                If Not o_Keys.Contains(oItem.Tag) Then
                    Dim int_Pos As Integer = o_Keys.Add(oItem.Tag)
                    If Not ckdhe.Contains(CStr(dr("Q_NameK"))) Then
                        Dim oAdded As ListViewItem = lst_Grps.Items.Add(oItem)
                    End If
                End If
            Next
        End If
        ' The first item is preselected, so Down, Enter or Leave on txt_Under picks it up when the
        ' user has made no other choice.
        If lst_Grps.Items.Count > 0 Then
            lst_Grps.Items(0).Selected = True
        End If
        WebControlCS.UtilHelper.SetLVRowColors(lst_Grps)
    End Sub
    ''' <summary>
    ''' Recursively adds as children the rows whose Q_Name equals the node's Tag. It ends only if
    ''' the parent links have no cycles, and errors are logged without being rethrown.
    ''' </summary>
    Private Sub doddrld(ByVal oitem As TreeNode)
        Try


            ' The Tag is inserted without quotes, so Q_Name is compared as a number; for example,
            ' Tag 12 gives the filter Q_Name=12.
            Dim Selstr() As DataRow = ObjRecoredSet.Tables("HeadMaster").Select("Q_Name=" & CStr(oitem.Tag))
            For mi_cnt As Integer = 0 To Selstr.Length - 1
                Dim dr As DataRow = Selstr(mi_cnt)

                Dim ofitem As TreeNode = New TreeNode(CStr(dr("P_Name")))
                ofitem.Tag = Val(CStr(dr("Q_NameK")))
                Dim int_index As Integer = oitem.Nodes.Add(ofitem)
                If dr("Q_Name") = lcs_nodename Then
                    lcs_selnode = ofitem
                End If

                doddrld(ofitem)
            Next
        Catch ex As Exception
            ErrorLogger.LogException(ex)
        End Try
    End Sub
    Private Sub txt_DName_Enter(sender As Object, e As EventArgs) Handles txt_DName.Enter
        Dim int_Cmp As Integer = StrComp(txt_DName.Text, "")
    End Sub
    Private Sub txt_Under_Enter(sender As Object, e As EventArgs) Handles txt_Under.Enter
        lst_Grps.Visible = True
    End Sub
    ''' <summary>
    ''' Enter moves focus into a non-empty pick list, and Down copies the list's selection. Any
    ''' other key is accepted only if the text plus the key's name exactly matches some P_LName.
    ''' </summary>
    Private Sub txt_Q_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Under.KeyDown
        If e.KeyCode = Keys.Enter Or e.KeyCode = Keys.Enter Then
            If lst_Grps.Items.Count > 0 Then
                lst_Grps.Focus()
                e.SuppressKeyPress = True
            End If

            Exit Sub


        End If
        If e.KeyCode = Keys.Down Then
            ' Takes the list's current selection, when there is one.
            If lst_Grps.SelectedItems.Count > 0 Then
                txt_Under.Text = lst_Grps.SelectedItems(0).Text
                txt_Under.Tag = lst_Grps.SelectedItems(0).Tag
            End If
            Exit Sub
        End If
        If (e.KeyCode = Keys.Delete) = False And (e.KeyCode = Keys.Back) = False And txt_Under.SelectionLength = 0 Then
            ' For example, with "Ca" typed and T pressed, the candidate is "CaT". If no row has
            ' P_LName "CaT", the keystroke is dropped.
            If ObjRecoredSet.Tables("HeadMaster").Select("P_LName='" & EscapeFilter(txt_Under.Text & e.KeyCode.ToString) & "'", "P_Name").Length = 0 Then

                e.SuppressKeyPress = True
                Exit Sub
            End If

            lst_Grp_Filli(txt_Under.Text & e.KeyCode.ToString)
            Exit Sub
        End If

        ' Deletions and overwriting a selection are not checked here. They set bln_HasData so that
        ' TextChanged refilters with the final text.
        If e.KeyCode = Keys.Delete Or e.KeyCode = Keys.Back Or txt_Under.SelectionLength > 0 Then
            bln_HasData = True

        End If

    End Sub
    ''' <summary>
    ''' Checks run in order and stop at the first failure, which focuses the offending field. The
    ''' order is: a name is present, a parent is present, a parent with key 0 must match some row's
    ''' Q_Name, and the name must be unique.
    ''' </summary>
    Private Function ChkRequiredFiel() As Boolean
        If txt_DName.Text = "" Then
            Dim dr As DialogResult = MessageBox.Show("Master Name is Required", "Master", MessageBoxButtons.OK, MessageBoxIcon.Error)
            txt_DName.Focus()

            Return False
        End If
        If txt_Under.Text = "" Then
            Dim dr As DialogResult = MessageBox.Show("Under the Master Required", "Master", MessageBoxButtons.OK, MessageBoxIcon.Error)
            txt_Under.Focus()

            Return False
        End If
        If Val(CStr(txt_Under.Tag)) = 0 Then
            If ObjRecoredSet.Tables("HeadMaster").Select("Q_Name='" & EscapeFilter(txt_Under.Text) & "'").Length = 0 Then
                Dim dr As DialogResult = MessageBox.Show("Under the Master Master not Added yet. Add it as Main Heading", "Master", MessageBoxButtons.OK, MessageBoxIcon.Error)
                txt_Under.Focus()

                Return False

            End If
        End If
        If bln_isAddThere = False Then
            Dim Sel() As DataRow = ObjRecoredSet.Tables("HeadMaster").Select("P_Name='" & EscapeFilter(txt_DName.Text) & "'")
            If Sel.Length > 0 Then
                Dim dr As DialogResult = MessageBox.Show("Name of the Master Already Exist", "Master", MessageBoxButtons.OK, MessageBoxIcon.Error)
                txt_DName.Focus()

                Return False
            End If
        Else
            ' When editing, the row's own FID is excluded. Renaming FID 7 to its current name
            ' therefore passes, but taking another row's name fails.
            Dim Sel() As DataRow = ObjRecoredSet.Tables("HeadMaster").Select("P_Name='" & EscapeFilter(txt_DName.Text) & "' AND FID<>" & int_HitID)
            If Sel.Length > 0 Then
                Dim dr As DialogResult = MessageBox.Show("Name of the Master Already Exist", "Master", MessageBoxButtons.OK, MessageBoxIcon.Error)
                txt_DName.Focus()

                Return False
            End If
        End If

        Return True
    End Function
    ''' <summary>
    ''' Applies the list selection when focus leaves txt_Under for anything but the list, provided a
    ''' name has been entered. "Primary" unlocks the combo, and any other parent locks it to that
    ''' parent's Q_Gname.
    ''' </summary>
    Private Sub txt_Q_Leave(sender As Object, e As EventArgs) Handles txt_Under.Leave
        If lst_Grps.SelectedItems.Count > 0 And txt_DName.Text <> "" And lst_Grps.Focused = False Then
            txt_Under.Text = lst_Grps.SelectedItems(0).Text
            txt_Under.Tag = lst_Grps.SelectedItems(0).Tag
            If Trim(txt_Under.Text) = "Primary" Then
                cmb.Enabled = True
            Else
                cmb.Enabled = False
                cmb.SelectedIndex = CInt(Val(lst_Grps.SelectedItems(0).SubItems(1).Text))
                Btn_save.Focus()
            End If
            If Not lst_Grps.Focused Then
                lst_Grps.Visible = False
            End If
        End If
    End Sub
    ''' <summary>
    ''' Enter assumes an item is selected; the combo rule is the same as in txt_Q_Leave.
    ''' </summary>
    Private Sub lst_Grps_KeyDown(sender As Object, e As KeyEventArgs) Handles lst_Grps.KeyDown
        If e.KeyCode = Keys.Enter Then
            txt_Under.Text = lst_Grps.SelectedItems(0).Text
            txt_Under.Tag = lst_Grps.SelectedItems(0).Tag
            If Trim(txt_Under.Text) = "Primary" Then
                cmb.Enabled = True
                cmb.Focus()
                Exit Sub
            End If
            cmb.Enabled = False
            cmb.SelectedIndex = CInt(Val(lst_Grps.SelectedItems(0).SubItems(1).Text))
            Btn_save.Focus()
        End If
    End Sub
    ''' <summary>
    ''' ckdhe must be created first because the list fill and AddMode use it. The tree must be built
    ''' before the list, since study mode gathers the excluded keys from lcs_selnode.
    ''' </summary>
    Private Sub frm_ShowMaster_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            ckdhe = New ArrayList
            cmb.SelectedIndex = 0
            txt_View_DoubleClick()
            trv_Grps_Filli()
            If bln_studyMode = True Then

                ' Study mode relies on SendOption's id matching some row's Q_Name, so that
                ' lcs_selnode is set. A Nothing node throws here, and the exception is logged.
                CollectNodeKeys(lcs_selnode)
                txt_Under.Enabled = False
            End If
            lst_Grp_Filli("")
            If Not lcs_selnode Is Nothing Then
                trv_Grps.SelectedNode = lcs_selnode
                trv_Grps.SelectedNode.ExpandAll()
                bln_isAddThere = True
                Btn_save.Text = "Update"
                fill_form()


            End If

        Catch ex As Exception
            ErrorLogger.LogException(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Refilters only after a deletion or an overwritten selection; other keys refilter in
    ''' txt_Q_KeyDown.
    ''' </summary>
    Private Sub txt_Q_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Under.TextChanged
        If bln_HasData = True Then
            bln_HasData = False
            lst_Grp_Filli(txt_Under.Text)
        End If
    End Sub
    Private Sub lst_Grps_Leave(sender As Object, e As EventArgs) Handles lst_Grps.Leave
        If Not txt_Under.Focused Then
            lst_Grps.Visible = False
        End If
    End Sub
    Private Sub lst_Grps_MouseClick(sender As Object, e As MouseEventArgs) Handles lst_Grps.MouseClick
        If lst_Grps.SelectedItems.Count > 0 Then
            txt_Under.Text = lst_Grps.SelectedItems(0).Text
            txt_Under.Tag = lst_Grps.SelectedItems(0).Tag
            If Trim(txt_Under.Text) = "Primary" Then
                cmb.Enabled = True
                cmb.Focus()
                Exit Sub
            End If
            cmb.Enabled = False
            cmb.SelectedIndex = CInt(Val(lst_Grps.SelectedItems(0).SubItems(1).Text))
            Btn_save.Focus()
        End If
    End Sub
    Private Sub lst_Grps_SelectedIndexChanged_1(sender As Object, e As EventArgs) Handles lst_Grps.SelectedIndexChanged
        Dim int_Count As Integer = lst_Grps.SelectedItems.Count
    End Sub
    ''' <summary>
    ''' Opens the selected node for editing unless its Tag equals the first root node's Tag.
    ''' </summary>
    Private Sub trv_Grps_DoubleClick()
        If trv_Grps.SelectedNode.Tag <> trv_Grps.Nodes(0).Tag Then
            int_HitID = CInt(trv_Grps.SelectedNode.Tag)
            bln_isAddThere = True
            Btn_save.Text = "Update"
            btn_delete.Visible = True
            fill_form()
        End If
    End Sub
    ''' <summary>
    ''' Study mode blocks tree clicks. Otherwise the clicked subtree's keys are collected afresh, so
    ''' the parent list cannot offer the heading itself or its descendants, and the node is then
    ''' opened for editing.
    ''' </summary>
    Private Sub trv_Grps_NodeMouseClick(sender As Object, e As TreeNodeMouseClickEventArgs) Handles trv_Grps.NodeMouseClick
        If bln_studyMode = True Then
            Dim dr As DialogResult = MessageBox.Show("Selection is not allowed in this mode.")
            Exit Sub
        End If
        trv_Grps.SelectedNode = e.Node
        ckdhe = New ArrayList
        CollectNodeKeys(trv_Grps.SelectedNode)
        trv_Grps_DoubleClick()
    End Sub
    ''' <summary>
    ''' Adds the node's Tag, then every descendant's Tag, as strings. They are strings so they match
    ''' CStr(Q_NameK) in lst_Grp_Filli; for example, Tag 12 becomes "12".
    ''' </summary>
    Private Sub CollectNodeKeys(ByVal oNode As TreeNode)
        Dim int_Pos As Integer = ckdhe.Add(CStr(oNode.Tag))
        For Each oChild As TreeNode In oNode.Nodes
            If oChild.Nodes.Count > 0 Then
                CollectNodeKeys(oChild)
            Else
                Dim int_Added As Integer = ckdhe.Add(CStr(oChild.Tag))
            End If
        Next
    End Sub

    Private Sub txt_DName_KeyDown(sender As Object, e As KeyEventArgs)

    End Sub

    Private Sub btn_delete_Click1(sender As Object, e As EventArgs) Handles btn_delete.Click
        Dim IsSuccess As Boolean = DeleteData()
    End Sub

End Class
