' Keeps a parent–child hierarchy of ledger records in a Windows form, using one DataSet fetched
' from the remote server for every lookup, a TreeView to show the hierarchy, and two ListView
' pickers (lst_Grps for the parent in txt_Under, Lst_IT for the linked item in txt_IT) that narrow
' their rows as the user types. Saving sends a parameterised OleDbCommand, serialized with
' SessionState.ToBytes, to the remote server as either an insert (SaveAccount) or an update
' (UpdateLedger), chosen by Btn_save's caption. After each successful write the form refetches the
' DataSet with GetNewBinding and then rebuilds the tree and lists, because every lookup reads that
' snapshot. Acc_tp_Value_id must be set before LoadTreeview, which marks the matching node as
' ActParent, and SetDefaultSetting, which clears both, must run only after that node has been
' selected. Callers pick add or edit mode through SendOption_ForAddAccount or
' SendOption_ForModifyAccount before the form's Load event runs.
Imports App

Public Class frm_LedgerMaster
    ''' <summary>
    ''' One connection object serves every read and write on this form; each call site calls
    ''' InitialiseConn with the same AppSettings values before calling ExecuteNonQueryNew or
    ''' GetLedgerDataset.
    ''' </summary>
    Private oRemoteServer As New RemoteClass.RemoteServer
    ''' <summary>
    ''' Snapshot that all Select calls read. It is replaced as a whole by GetNewBinding, so after a
    ''' write it is stale until GetNewBinding runs again.
    ''' </summary>
    Dim DSGetLedgerData As DataSet
    ''' <summary>
    ''' Flag set by the key handlers and read once, then reset, by the TextChanged handlers of
    ''' txt_Under and txt_IT.
    ''' </summary>
    Dim isModifyMode As Boolean = ManifestKeyHolder.GetInt(163736) <> 0
    ''' <summary>
    ''' True while a record is loaded for editing; the Ctrl-key removal in frm_LedgerMaster_KeyDown
    ''' runs only when it is set.
    ''' </summary>
    Dim Acc_ModifyMode As Boolean = ManifestKeyHolder.GetInt(163740) <> 0
    ''' <summary>
    ''' Numeric id that the update and delete command texts are built from. In add mode it holds the
    ''' parent id until the Load event resets it.
    ''' </summary>
    Dim Acc_Value_id As Integer = ManifestKeyHolder.GetInt(163744)
    ''' <summary>
    ''' String id that LoadTreeview and LoadFamilyTree compare against each row to choose ActParent;
    ''' SaveAccount and UpdateLedger set it before rebuilding the tree so the saved record's node
    ''' can be selected.
    ''' </summary>
    Dim Acc_tp_Value_id As String
    ''' <summary>
    ''' Node found while the tree is built whose row matched Acc_tp_Value_id. It is assigned only on
    ''' a match and cleared by SetDefaultSetting.
    ''' </summary>
    Dim ActParent As System.Windows.Forms.TreeNode
    ''' <summary>
    ''' Set by SendOption_ForModifyAccount. When true, a successful update closes the form, and
    ''' clicks on tree nodes are refused.
    ''' </summary>
    Dim opentp_foracc As Boolean = ManifestKeyHolder.GetInt(163748) <> 0
    ''' <summary>
    ''' Holds the tags of the clicked tree node and all nodes FillChildList walks beneath it, as
    ''' strings. LoadLI leaves out any row whose id appears here, so the parent picker does not
    ''' offer them.
    ''' </summary>
    Dim ArrChild As New ArrayList
    ''' <summary>
    ''' Display text passed by SendOption_ForAddAccount; the Load event puts it into txt_Under when
    ''' OpenForAdd is set.
    ''' </summary>
    Dim _DispName As String
    ''' <summary>
    ''' When set, the form was opened to add a record under a fixed parent. txt_Under is prefilled,
    ''' tree clicks are refused, and a successful save closes the form.
    ''' </summary>
    Dim OpenForAdd As Boolean = ManifestKeyHolder.GetInt(163752) <> 0
    ''' <summary>
    ''' Read only in SaveAccount, where it takes the same close-and-return path as OpenForAdd.
    ''' </summary>
    Dim safeAdd As Boolean = ManifestKeyHolder.GetInt(163756) <> 0
    Dim lastIndex As Integer

    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' The caption is the mode switch: edit mode sets Btn_save.Text to the caption compared here,
    ''' so the click runs UpdateLedger. SetDefaultSetting sets another caption, so the next click
    ''' inserts through SaveAccount.
    ''' </summary>
    Private Sub Btn_save_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Btn_save.Click
        If StringConverter2.AsString(Btn_save.Text) = ManifestDataHolder.GetString2(267009) Then
            Dim x As Boolean = UpdateLedger()
        Else
            Dim y As Boolean = SaveAccount()
        End If
    End Sub

    ''' <summary>
    ''' Walks the subtree depth first, adding the parent's tag before its children. A child whose
    ''' Nodes.Count exceeds the configured count is handled by recursion, and the recursive call
    ''' adds the child's own tag first. Every other child is added directly, without visiting its
    ''' own nodes. Tags hold Val results, so CStr turns a tag of 12.0 into "12", which is the form
    ''' LoadLI compares against.
    ''' </summary>
    Private Sub FillChildList(ByVal Parent As System.Windows.Forms.TreeNode)
        Dim index As Integer = ArrChild.Add(CStr(Parent.Tag))
        For Each chNode As System.Windows.Forms.TreeNode In Parent.Nodes
            If chNode.Nodes.Count > ManifestKeyHolder.GetInt(162548) Then
                FillChildList(chNode)
            Else
                Dim childIndex As Integer = ArrChild.Add(CStr(chNode.Tag))
            End If
        Next
    End Sub

    ''' <summary>
    ''' Builds a row filter from a looked-up prefix, the given value and a looked-up suffix, and
    ''' returns the configured column of the chosen row. It returns "" when the match count is not
    ''' above the configured threshold. LoadForAddAccount passes the parent id here to get the
    ''' parent's display text.
    ''' </summary>
    Private Function GetDisplayName(ByVal NameOFAcc As String) As String
        Dim DR_ParentName() As DataRow
        DR_ParentName = DSGetLedgerData.Tables(ManifestDataHolder.GetString2(265271)).Select(ManifestDataHolder.GetString2(28337) & NameOFAcc & ManifestDataHolder.GetString2(12688))
        If DR_ParentName.Length > ManifestKeyHolder.GetInt(162552) Then
            GetDisplayName = CStr(DR_ParentName(ManifestKeyHolder.GetInt(162556)).Item(ManifestDataHolder.GetString2(21130)))
        Else
            GetDisplayName = ""
        End If
    End Function

    ''' <summary>
    ''' Must be called before the form loads. It stores the id as a number for the command texts and
    ''' as a string for ActParent matching. Because OpenForAdd stays false, the Load event then
    ''' opens the node with this id for editing, provided LoadTreeview finds it.
    ''' </summary>
    Public Sub SendOption_ForModifyAccount(ByVal idd As Integer, Optional ByVal opentp As Boolean = False)
        Acc_Value_id = idd
        Acc_tp_Value_id = CStr(idd)
        opentp_foracc = opentp
    End Sub

    ''' <summary>
    ''' The id names the parent record. OpenForAdd takes the opentp argument, so passing False
    ''' leaves it false, and the Load event then opens the given id for editing instead of preparing
    ''' an add.
    ''' </summary>
    Public Sub SendOption_ForAddAccount(ByVal idd As Integer, ByVal name As String, Optional ByVal opentp As Boolean = False)
        Acc_Value_id = idd
        Acc_tp_Value_id = CStr(idd)
        OpenForAdd = opentp
        _DispName = name
    End Sub

    ''' <summary>
    ''' Fills the editing fields from the row whose id matches the selected tree node's tag. CInt on
    ''' the tag throws when no node is selected, and the Catch then leaves the fields as they were.
    ''' Setting txt_Under.Text raises its TextChanged handler, which reruns LoadLI with the current
    ''' ArrChild.
    ''' </summary>
    Private Sub LoadForAddAccount()
        Try
            ' The mode flag is set before the row lookup, so it holds even when no row is found.
            Acc_ModifyMode = ManifestKeyHolder.GetInt(162560) <> 0
            Acc_Value_id = CInt(trv_Grps.SelectedNode.Tag)
            Dim drs() As DataRow
            drs = DSGetLedgerData.Tables(ManifestDataHolder.GetString2(265271)).Select(ManifestDataHolder.GetString2(46450) & Acc_Value_id.ToString())
            If drs.Length > ManifestKeyHolder.GetInt(162564) Then
                With drs(ManifestKeyHolder.GetInt(162568))
                    txt_DName.Text = SessionState.Clean(.Item(ManifestDataHolder.GetString2(21130)))
                    ' The stored parent id is normalised through Val before being passed on, so a
                    ' value such as "7 " becomes "7" and fits GetDisplayName's filter.
                    ' txt_Under.Tag keeps the numeric id, which SaveAccount, UpdateLedger and
                    ' IsValidate read.
                    txt_Under.Text = GetDisplayName(CStr(Val(TextConverter.Normalize(SessionState.Clean(.Item(ManifestDataHolder.GetString2(128536)))))))
                    txt_Under.Tag = Val(SessionState.Clean(.Item(ManifestDataHolder.GetString2(128536))))
                    ' The combo index is the stored class value minus a configured offset.
                    ' SaveAccount and UpdateLedger add an offset back when writing. An index
                    ' outside the combo's range throws, which ends this method through the Catch.
                    cmb.SelectedIndex = CInt(Val(SessionState.Clean(.Item(ManifestDataHolder.GetString2(265294)))) - ManifestKeyHolder.GetConstant(162572))
                    If CStr(.Item(ManifestDataHolder.GetString2(267024))) <> "" Then
                        Dim drs_it() As DataRow
                        drs_it = DSGetLedgerData.Tables(ManifestDataHolder.GetString2(267043)).Select(ManifestDataHolder.GetString2(46450) & CStr(.Item(ManifestDataHolder.GetString2(267024))))
                        ' When the linked tag id has no row in the item table, txt_IT shows no
                        ' name but keeps the stored tag id.
                        If drs_it.Length > ManifestKeyHolder.GetInt(162584) Then
                            txt_IT.Text = CStr(drs_it(ManifestKeyHolder.GetInt(162588)).Item(ManifestDataHolder.GetString2(135666)))
                            txt_IT.Tag = CStr(.Item(ManifestDataHolder.GetString2(267024)))
                        Else
                            txt_IT.Text = ""
                            txt_IT.Tag = CStr(.Item(ManifestDataHolder.GetString2(267024)))
                        End If
                    Else
                        ' With no linked item, the Tag is set to Nothing, which makes the save
                        ' methods send an empty string for that parameter.
                        txt_IT.Text = ""
                        txt_IT.Tag = Nothing
                    End If
                End With
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Inserts a record after IsValidate passes, with an empty ActId so the duplicate check covers
    ''' the whole table. It needs a row for the parent id in txt_Under.Tag, because the parent's
    ''' class is read from the first match without a count check.
    ''' </summary>
    Private Function SaveAccount() As Boolean
        If IsValidate("") Then
            ' The parent's class value is stored as ParentClass and sent as a parameter, so the
            ' new record is written with its parent's class.
            Dim ParentClass As String = CStr(DSGetLedgerData.Tables(ManifestDataHolder.GetString2(265271)).Select(ManifestDataHolder.GetString2(267062) & CStr(txt_Under.Tag) & ManifestDataHolder.GetString2(12688))(ManifestKeyHolder.GetInt(162592)).Item(ManifestDataHolder.GetString2(266519)))
            Dim cmdd As New OleDbCommand
            ' The same display text is sent for both name parameters.
            Dim PDName As OleDbParameter = cmdd.Parameters.AddWithValue(ManifestDataHolder.GetString2(267071), txt_DName.Text)
            Dim PFName As OleDbParameter = cmdd.Parameters.AddWithValue(ManifestDataHolder.GetString2(37901), txt_DName.Text)
            Dim PUnder As OleDbParameter = cmdd.Parameters.AddWithValue(ManifestDataHolder.GetString2(267096), txt_Under.Text)
            Dim PDispUnder As OleDbParameter = cmdd.Parameters.AddWithValue(ManifestDataHolder.GetString2(267119), txt_Under.Tag)
            ' Reverses the offset applied when a stored class is loaded into cmb, so the combo
            ' index maps back to the stored class value.
            Dim PDGroup As OleDbParameter = cmdd.Parameters.AddWithValue(ManifestDataHolder.GetString2(267128), cmb.SelectedIndex + ManifestKeyHolder.GetInt(162596))
            Dim PDtp As OleDbParameter = cmdd.Parameters.AddWithValue(ManifestDataHolder.GetString2(267153), ManifestDataHolder.GetString2(267164))
            ' A chosen item is sent as its numeric id, where Val("45") gives 45. Without one an
            ' empty string is sent, never Nothing.
            If Not txt_IT.Tag Is Nothing Then
                Dim PITTag As OleDbParameter = cmdd.Parameters.AddWithValue(ManifestDataHolder.GetString2(267177), Val(txt_IT.Tag))
            Else
                Dim PITTag As OleDbParameter = cmdd.Parameters.AddWithValue(ManifestDataHolder.GetString2(267177), "")
            End If
            Dim PrevTag As OleDbParameter = cmdd.Parameters.AddWithValue(ManifestDataHolder.GetString2(267198), ParentClass)
            Dim strr As String = ManifestDataHolder.GetString2(267213)

            ' Connection settings are reapplied before every remote call, not once per form.
            oRemoteServer.InitialiseConn(AppSettings.ReportSubtitle, AppSettings.ReportFileName & AppSettings.InputFile, AppPaths2.GetPath(), ManifestKeyHolder.GetInt(162600))
            ' A write counts as successful only when the returned count differs from the
            ' configured failure value and AppSettings.LastMessage is empty after the call. On
            ' failure nothing is shown and the fields keep the user's input.
            If Not (CInt(oRemoteServer.ExecuteNonQueryNew(AppSettings.ReportSubtitle, strr, AppSettings.LastMessage, SessionState.ToBytes(cmdd))) = ManifestKeyHolder.GetInt(162604) Or StringConverter2.AsString(AppSettings.LastMessage) <> "") Then
                AppSettings.IsHighlighted = ManifestKeyHolder.GetInt(162616) <> 0
                ' Refetches so the new record is in the snapshot before the tree is rebuilt.
                GetNewBinding()
                Try
                    ' Takes the first row under the configured sort and row-state filter and keeps
                    ' its id in Acc_tp_Value_id, so LoadTreeview marks that row's node as
                    ' ActParent. Any exception here is ignored, and Acc_tp_Value_id then keeps its
                    ' earlier value.
                    Dim drs() As DataRow = DSGetLedgerData.Tables(ManifestDataHolder.GetString2(265271)).Select("", ManifestDataHolder.GetString2(267591), CType(ManifestKeyHolder.GetInt(162620), DataViewRowState))
                    If drs.Length > ManifestKeyHolder.GetInt(162624) Then
                        Acc_tp_Value_id = CStr(drs(ManifestKeyHolder.GetInt(162628)).Item(ManifestDataHolder.GetString2(96981)))
                    End If
                Catch ex As Exception
                End Try

                ' In caller-driven modes the saved id is handed back through AppSettings.Language
                ' before the form closes, and the tree is not rebuilt.
                If OpenForAdd Or safeAdd Then
                    AppSettings.Language = Acc_tp_Value_id
                    Me.Close()
                Else
                    ' LoadTreeview must run before the node is selected below, because ActParent
                    ' is set while the tree is built.
                    LoadTreeview()
                    LoadLI("")
                    LoadLedger("")
                    ' If no node matched Acc_tp_Value_id, nothing is selected or expanded.
                    trv_Grps.SelectedNode = ActParent
                    If Not trv_Grps.SelectedNode Is Nothing Then trv_Grps.SelectedNode.ExpandAll()
                    ' Runs last because it clears ActParent and Acc_tp_Value_id, which the lines
                    ' above still need.
                    SetDefaultSetting()
                End If
            End If
        End If
    End Function

    ''' <summary>
    ''' Every check runs, so one save attempt can show more than one message, for example a missing
    ''' parent and a duplicate name. Each failing check sets the result to a configured value, and
    ''' the last assignment decides what is returned.
    ''' </summary>
    Private Function IsValidate(Optional ByVal ActId As String = "") As Boolean
        Dim isValid As Boolean = ManifestKeyHolder.GetInt(162632) <> 0
        If Len(StringConverter2.AsString(txt_DName.Text)) = 0 Then
            Dim res As DialogResult = MessageBox.Show(ManifestDataHolder.GetString2(267606), ManifestDataHolder.GetString2(267655), CType(ManifestKeyHolder.GetInt(162636), MessageBoxButtons), CType(ManifestKeyHolder.GetInt(162640), MessageBoxIcon))
            isValid = ManifestKeyHolder.GetInt(162644) <> 0
        ElseIf txt_Under.Tag Is Nothing Then
            Dim res As DialogResult = MessageBox.Show(ManifestDataHolder.GetString2(267668), ManifestDataHolder.GetString2(267655), CType(ManifestKeyHolder.GetInt(162648), MessageBoxButtons), CType(ManifestKeyHolder.GetInt(162652), MessageBoxIcon))
            isValid = ManifestKeyHolder.GetInt(162656) <> 0
        End If
        ' With no ActId the name is checked against every row. UpdateLedger passes the edited
        ' record's id, and the other filter also takes that id.
        If ActId = "" Then
            ' The name goes through SessionState.ToText before it is joined into the filter text.
            If DSGetLedgerData.Tables(ManifestDataHolder.GetString2(266418)).Select(ManifestDataHolder.GetString2(28257) & SessionState.ToText(StringConverter2.AsString(txt_DName.Text)) & ManifestDataHolder.GetString2(12688)).Length <> 0 Then
                Dim res As DialogResult = MessageBox.Show(ManifestDataHolder.GetString2(267717), ManifestDataHolder.GetString2(267655), CType(ManifestKeyHolder.GetInt(162664), MessageBoxButtons), CType(ManifestKeyHolder.GetInt(162668), MessageBoxIcon))
                isValid = ManifestKeyHolder.GetInt(162672) <> 0
            End If
        ElseIf DSGetLedgerData.Tables(ManifestDataHolder.GetString2(266418)).Select(ManifestDataHolder.GetString2(267788) & SessionState.ToText(StringConverter2.AsString(txt_DName.Text)) & ManifestDataHolder.GetString2(267817) & ActId).Length <> 0 Then
            Dim res As DialogResult = MessageBox.Show(ManifestDataHolder.GetString2(267717), ManifestDataHolder.GetString2(267655), CType(ManifestKeyHolder.GetInt(162676), MessageBoxButtons), CType(ManifestKeyHolder.GetInt(162680), MessageBoxIcon))
            isValid = ManifestKeyHolder.GetInt(162684) <> 0
        End If
        Return isValid
    End Function

    ''' <summary>
    ''' Seeds the command with one parameter holding a configured value. The overload below
    ''' overwrites that value before each use, so the seed value never reaches the server.
    ''' </summary>
    Private Sub ModifiedAccount(ByVal CurrentValueID As String, ByVal AccClass As String)
        Dim command As New OleDbCommand
        Dim PClass As OleDbParameter = command.Parameters.AddWithValue(ManifestDataHolder.GetString2(267198), ManifestKeyHolder.GetInt(162688))
        ModifiedAccount(CurrentValueID, AccClass, command)
    End Sub

    ''' <summary>
    ''' Writes AccClass to the record CurrentValueID, then does the same for each row the filter
    ''' selects for that id, so the class spreads down the hierarchy as long as rows keep matching.
    ''' One command object and its parameter are reused for the whole walk. The rows come from the
    ''' snapshot taken before the update, which is not refreshed during the walk.
    ''' </summary>
    Private Sub ModifiedAccount(ByVal CurrentValueID As String, ByVal AccClass As String, ByVal command As OleDbCommand)
        command.Parameters(ManifestDataHolder.GetString2(267198)).Value = AccClass
        ' The command text joins AccClass and the id directly. The parameter set above carries the
        ' same class value.
        Dim strr As String = ManifestDataHolder.GetString2(267840) & AccClass & ManifestDataHolder.GetString2(247984) & CurrentValueID
        Dim DR() As DataRow = DSGetLedgerData.Tables(ManifestDataHolder.GetString2(265271)).Select(ManifestDataHolder.GetString2(267903) & CurrentValueID)
        oRemoteServer.InitialiseConn(AppSettings.ReportSubtitle, AppSettings.ReportFileName & AppSettings.InputFile, AppPaths2.GetPath(), ManifestKeyHolder.GetInt(162692))
        Dim temp As Integer = CInt(oRemoteServer.ExecuteNonQueryNew(AppSettings.ReportSubtitle, strr, AppSettings.LastMessage, SessionState.ToBytes(command)))
        If DR.Length > ManifestKeyHolder.GetInt(162696) Then
            For Each row As DataRow In DR
                ' Each matching row's id column becomes the next CurrentValueID. A parent with two
                ' matching rows therefore issues three updates: its own and one for each of those
                ' rows, and each of them continues further down.
                ModifiedAccount(row.Item(ManifestDataHolder.GetString2(75992)).ToString(), AccClass, command)
            Next
        End If
    End Sub

    ''' <summary>
    ''' Updates the record Acc_Value_id after IsValidate passes, with that id excluded from the
    ''' duplicate check. It builds the same parameters as SaveAccount except the fixed-value
    ''' parameter, and it also needs a row for the parent id in txt_Under.Tag.
    ''' </summary>
    Private Function UpdateLedger() As Boolean
        If IsValidate(Acc_Value_id.ToString()) Then
            Dim ParentClass As String = CStr(DSGetLedgerData.Tables(ManifestDataHolder.GetString2(265271)).Select(ManifestDataHolder.GetString2(267062) & CStr(txt_Under.Tag) & ManifestDataHolder.GetString2(12688))(ManifestKeyHolder.GetInt(162708)).Item(ManifestDataHolder.GetString2(266519)))
            Dim cmdd As New OleDbCommand
            Dim PDName As OleDbParameter = cmdd.Parameters.AddWithValue(ManifestDataHolder.GetString2(267071), txt_DName.Text)
            Dim PFName As OleDbParameter = cmdd.Parameters.AddWithValue(ManifestDataHolder.GetString2(37901), txt_DName.Text)
            Dim PUnder As OleDbParameter = cmdd.Parameters.AddWithValue(ManifestDataHolder.GetString2(267096), txt_Under.Text)
            Dim PDispUnder As OleDbParameter = cmdd.Parameters.AddWithValue(ManifestDataHolder.GetString2(267119), txt_Under.Tag)
            Dim PDGroup As OleDbParameter = cmdd.Parameters.AddWithValue(ManifestDataHolder.GetString2(267128), cmb.SelectedIndex + ManifestKeyHolder.GetInt(162712))
            If Not txt_IT.Tag Is Nothing Then
                Dim PITTAG As OleDbParameter = cmdd.Parameters.AddWithValue(ManifestDataHolder.GetString2(267177), Val(txt_IT.Tag))
            Else
                Dim PITTAG As OleDbParameter = cmdd.Parameters.AddWithValue(ManifestDataHolder.GetString2(267177), "")
            End If
            Dim PrevTag As OleDbParameter = cmdd.Parameters.AddWithValue(ManifestDataHolder.GetString2(267198), ParentClass)
            ' The update text ends with the record id; the field values travel as parameters.
            Dim strr As String = ManifestDataHolder.GetString2(267912) & Acc_Value_id.ToString()
            oRemoteServer.InitialiseConn(AppSettings.ReportSubtitle, AppSettings.ReportFileName & AppSettings.InputFile, AppPaths2.GetPath(), ManifestKeyHolder.GetInt(162716))
            ' Uses the same success rule as SaveAccount, but here a failure shows a message.
            If CInt(oRemoteServer.ExecuteNonQueryNew(AppSettings.ReportSubtitle, strr, AppSettings.LastMessage, SessionState.ToBytes(cmdd))) = ManifestKeyHolder.GetInt(162720) Or StringConverter2.AsString(AppSettings.LastMessage) <> "" Then
                Dim res As DialogResult = MessageBox.Show(ManifestDataHolder.GetString2(268268))
            Else
                ' After the record itself is written, its parent's class is pushed to the record
                ' and down through the rows below it.
                ModifiedAccount(CStr(Acc_Value_id), ParentClass)
                If opentp_foracc Then
                    ' The edited name is handed back through AppSettings.Culture before the form
                    ' closes.
                    AppSettings.Culture = StringConverter2.AsString(txt_DName.Text)
                    Me.Close()
                Else
                    AppSettings.IsHighlighted = ManifestKeyHolder.GetInt(162732) <> 0
                    GetNewBinding()
                    ' Pointing Acc_tp_Value_id at the edited id makes LoadTreeview mark that
                    ' record's own node as ActParent for the selection below.
                    Acc_tp_Value_id = CStr(Acc_Value_id)
                    LoadTreeview()
                    LoadLI("")
                    LoadLedger("")
                    trv_Grps.SelectedNode = ActParent
                    If Not trv_Grps.SelectedNode Is Nothing Then trv_Grps.SelectedNode.ExpandAll()
                    SetDefaultSetting()
                End If
            End If
        End If
    End Function

    ''' <summary>
    ''' Returns the form to a blank insert state. The caption change routes the next save click to
    ''' SaveAccount, and Acc_Value_id, Acc_ModifyMode, ActParent, Acc_tp_Value_id and ArrChild are
    ''' all reset.
    ''' </summary>
    Private Sub SetDefaultSetting()
        Acc_ModifyMode = ManifestKeyHolder.GetInt(162736) <> 0
        Acc_Value_id = ManifestKeyHolder.GetInt(162740)
        Btn_save.Text = ManifestDataHolder.GetString2(39049)
        txt_DName.Clear()
        isModifyMode = ManifestKeyHolder.GetInt(162744) <> 0
        ' If txt_Under held text, clearing it raises TextChanged, which reruns LoadLI while
        ' ArrChild still holds the previous subtree, because ArrChild is cleared only at the end.
        ' Clear empties Text only, not Tag.
        txt_Under.Clear()
        isModifyMode = ManifestKeyHolder.GetInt(162748) <> 0
        ' Clearing txt_IT raises its TextChanged handler, which sets its Tag to Nothing once the
        ' text is empty.
        txt_IT.Clear()
        cmb.SelectedIndex = ManifestKeyHolder.GetInt(162752)
        btn_Delete.Visible = ManifestKeyHolder.GetInt(162756) <> 0
        ActParent = Nothing
        Acc_tp_Value_id = CStr(ManifestKeyHolder.GetInt(162760))
        ArrChild.Clear()

        Dim isFocused As Boolean = txt_DName.Focus()
    End Sub

    Private Sub btn_close_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_close.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Replaces the snapshot with a fresh DataSet from the server. If the remote call throws, a
    ''' message box shows the error and the field keeps the empty DataSet created first, which has
    ''' no tables, so later Select calls find nothing to read.
    ''' </summary>
    Private Sub GetNewBinding()
        Try
            DSGetLedgerData = New DataSet
            oRemoteServer.InitialiseConn(AppSettings.ReportSubtitle, AppSettings.ReportFileName & AppSettings.InputFile, AppPaths2.GetPath(), ManifestKeyHolder.GetInt(162764))
            DSGetLedgerData = oRemoteServer.GetLedgerDataset(AppSettings.ReportSubtitle, AppSettings.LastMessage)
        Catch ex As Exception
            Dim res As DialogResult = MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds the tree from the snapshot. Rows picked by the configured root filter become
    ''' top-level nodes, and LoadFamilyTree adds the rest recursively. Node tags are Val of the id
    ''' column, while ActParent is chosen by comparing a different column with Acc_tp_Value_id.
    ''' Nodes left with no children get a distinct font. The configured root index must exist, or
    ''' indexing Nodes throws.
    ''' </summary>
    Private Sub LoadTreeview()
        trv_Grps.Nodes.Clear()
        Dim DRS() As DataRow
        DRS = DSGetLedgerData.Tables(ManifestDataHolder.GetString2(266418)).Select(ManifestDataHolder.GetString2(26308))
        For Each row As DataRow In DRS
            Dim NewNode As New System.Windows.Forms.TreeNode(SessionState.Clean(row.Item(ManifestDataHolder.GetString2(21130))))
            NewNode.Tag = Val(SessionState.Clean(row.Item(ManifestDataHolder.GetString2(26016))))
            If row.Item(ManifestDataHolder.GetString2(96981)) = Acc_tp_Value_id Then
                ActParent = NewNode
            End If
            Dim t As Integer = trv_Grps.Nodes.Add(NewNode)
            LoadFamilyTree(NewNode)
            If NewNode.Nodes.Count = 0 Then
                NewNode.NodeFont = New Font(ManifestDataHolder.GetString2(33193), ManifestKeyHolder.DecodeFloat(162776), CType(ManifestKeyHolder.GetInt(162780), FontStyle))
            End If
        Next
        trv_Grps.Nodes(ManifestKeyHolder.GetInt(162788)).ExpandAll()
    End Sub

    ''' <summary>
    ''' Fills the parent picker lst_Grps. With an empty ActId it lists the whole table in the
    ''' configured sort order. Otherwise it applies three filters in turn, and rows matched by an
    ''' earlier filter come first. Rows whose id is in ArrChild are never listed.
    ''' </summary>
    Private Sub LoadLI(Optional ByVal ActId As String = "")
        lst_Grps.Items.Clear()
        Dim oItem As ListViewItem
        If StringConverter2.AsString(ActId) = "" Then
            Dim t() As DataRow = DSGetLedgerData.Tables(ManifestDataHolder.GetString2(266418)).Select("", ManifestDataHolder.GetString2(266488))
            For Each dr As DataRow In t
                oItem = New ListViewItem(SessionState.Clean(dr.Item(ManifestDataHolder.GetString2(21130))))
                ' The two sub-items carry columns from the row. The picker handlers parse one of
                ' them, after Val and an offset, into cmb's index.
                Dim tempSubItm1 As ListViewItem.ListViewSubItem = oItem.SubItems.Add(SessionState.Clean(dr.Item(ManifestDataHolder.GetString2(266519))))
                Dim tempSubItm2 As ListViewItem.ListViewSubItem = oItem.SubItems.Add(SessionState.Clean(dr.Item(ManifestDataHolder.GetString2(265294))))
                oItem.Tag = Val(SessionState.Clean(dr.Item(ManifestDataHolder.GetString2(26016))))
                If Not ArrChild.Contains(CStr(dr.Item(ManifestDataHolder.GetString2(26016)))) Then
                    Dim added As ListViewItem = lst_Grps.Items.Add(oItem)
                End If
            Next
        Else
            ' Collects the tags already taken, so a row matched by more than one filter is added
            ' only once. Tags are Val results, so the comparison is numeric: 12.0 matches 12.0
            ' wherever the row came from.
            Dim newArrChild As New ArrayList
            Dim rowsByName() As DataRow = DSGetLedgerData.Tables(ManifestDataHolder.GetString2(266418)).Select(ManifestDataHolder.GetString2(28257) & SessionState.ToText(ActId) & ManifestDataHolder.GetString2(12688), ManifestDataHolder.GetString2(266488))
            For Each dr As DataRow In rowsByName
                oItem = New ListViewItem(SessionState.Clean(dr.Item(ManifestDataHolder.GetString2(21130))))
                oItem.Tag = Val(SessionState.Clean(dr.Item(ManifestDataHolder.GetString2(26016))))
                Dim tempSubItm1 As ListViewItem.ListViewSubItem = oItem.SubItems.Add(SessionState.Clean(dr.Item(ManifestDataHolder.GetString2(266519))))
                Dim tempSubItm2 As ListViewItem.ListViewSubItem = oItem.SubItems.Add(SessionState.Clean(dr.Item(ManifestDataHolder.GetString2(265294))))
                ' The first filter's rows are recorded without a duplicate check; the later
                ' filters check against this list before adding.
                Dim index As Integer = newArrChild.Add(oItem.Tag)
                If Not ArrChild.Contains(CStr(dr.Item(ManifestDataHolder.GetString2(26016)))) Then
                    Dim added As ListViewItem = lst_Grps.Items.Add(oItem)
                End If
            Next
            ' ActId is escaped with SessionState.ToLikeStr here because this filter uses a pattern
            ' suffix, while the first filter uses SessionState.ToText.
            Dim rowsByStart() As DataRow = DSGetLedgerData.Tables(ManifestDataHolder.GetString2(266418)).Select(ManifestDataHolder.GetString2(268315) & SessionState.ToLikeStr(ActId) & ManifestDataHolder.GetString2(14665), ManifestDataHolder.GetString2(266488))
            For Each dr As DataRow In rowsByStart
                oItem = New ListViewItem(SessionState.Clean(dr.Item(ManifestDataHolder.GetString2(21130))))
                oItem.Tag = Val(SessionState.Clean(dr.Item(ManifestDataHolder.GetString2(26016))))
                Dim tempSubItm1 As ListViewItem.ListViewSubItem = oItem.SubItems.Add(SessionState.Clean(dr.Item(ManifestDataHolder.GetString2(266519))))
                Dim tempSubItm2 As ListViewItem.ListViewSubItem = oItem.SubItems.Add(SessionState.Clean(dr.Item(ManifestDataHolder.GetString2(265294))))
                If Not newArrChild.Contains(oItem.Tag) Then
                    Dim index As Integer = newArrChild.Add(oItem.Tag)
                    If Not ArrChild.Contains(CStr(dr.Item(ManifestDataHolder.GetString2(26016)))) Then
                        Dim added As ListViewItem = lst_Grps.Items.Add(oItem)
                    End If
                End If
            Next
            Dim rowsByPart() As DataRow = DSGetLedgerData.Tables(ManifestDataHolder.GetString2(266418)).Select(ManifestDataHolder.GetString2(268352) & SessionState.ToLikeStr(ActId) & ManifestDataHolder.GetString2(14665), ManifestDataHolder.GetString2(266488))
            For Each dr As DataRow In rowsByPart
                oItem = New ListViewItem(SessionState.Clean(dr.Item(ManifestDataHolder.GetString2(21130))))
                oItem.Tag = Val(SessionState.Clean(dr.Item(ManifestDataHolder.GetString2(26016))))
                Dim tempSubItm1 As ListViewItem.ListViewSubItem = oItem.SubItems.Add(SessionState.Clean(dr.Item(ManifestDataHolder.GetString2(266519))))
                Dim tempSubItm2 As ListViewItem.ListViewSubItem = oItem.SubItems.Add(SessionState.Clean(dr.Item(ManifestDataHolder.GetString2(265294))))
                If Not newArrChild.Contains(oItem.Tag) Then
                    Dim index As Integer = newArrChild.Add(oItem.Tag)
                    If Not ArrChild.Contains(CStr(dr.Item(ManifestDataHolder.GetString2(26016)))) Then
                        Dim added As ListViewItem = lst_Grps.Items.Add(oItem)
                    End If
                End If
            Next
        End If
        ' Pre-selecting a row gives the key handlers a SelectedItems entry to read. With an empty
        ' list nothing is selected, and the confirm key in txt_Under then takes nothing.
        If lst_Grps.Items.Count > ManifestKeyHolder.GetInt(162828) Then
            lst_Grps.Items(ManifestKeyHolder.GetInt(162832)).Selected = ManifestKeyHolder.GetInt(162836) <> 0
        End If
        WebControlCS.UtilHelper.SetLVRowColors(lst_Grps)
    End Sub

    ''' <summary>
    ''' Fills the item picker Lst_IT. When txt_Under has both text and a tag, GetItemType on that
    ''' parent id adds a type condition to every filter, and an empty type means no type condition.
    ''' With an empty ActId all qualifying rows are listed. Otherwise three filters run in turn,
    ''' deduplicated by tag as in LoadLI.
    ''' </summary>
    Private Sub LoadLedger(Optional ByVal ActId As String = "")
        Dim itemType As String = ""
        ' Both the parent's text and its normalised tag must be non-empty, so a typed parent name
        ' without a picked id gives no type filter.
        If Not (StringConverter2.AsString(txt_Under.Text) = "" Or StringConverter2.AsString(TextConverter.Normalize(SessionState.Clean(txt_Under.Tag))) = "") Then
            itemType = GetItemType(CInt(Val(SessionState.Clean(txt_Under.Tag))))
        End If

        Lst_IT.Items.Clear()
        Dim oItem As ListViewItem
        If StringConverter2.AsString(itemType) = "" Then
            If StringConverter2.AsString(ActId) = "" Then
                Dim t() As DataRow = DSGetLedgerData.Tables(ManifestDataHolder.GetString2(268391)).Select(ManifestDataHolder.GetString2(268410), ManifestDataHolder.GetString2(266488))
                For Each dr As DataRow In t
                    ' Each candidate is kept only when a second lookup on the same table, filtered
                    ' by that row's own name, returns no more than the configured count. This
                    ' costs one extra Select per candidate row.
                    If DSGetLedgerData.Tables(ManifestDataHolder.GetString2(268391)).Select(ManifestDataHolder.GetString2(268437) & SessionState.ToStr(SessionState.Clean(dr.Item(ManifestDataHolder.GetString2(21130)))) & ManifestDataHolder.GetString2(12688)).Length <= ManifestKeyHolder.GetInt(162864) Then
                        oItem = New ListViewItem(SessionState.Clean(dr.Item(ManifestDataHolder.GetString2(21130))))
                        Dim tempSubItm As ListViewItem.ListViewSubItem = oItem.SubItems.Add(SessionState.Clean(dr.Item(ManifestDataHolder.GetString2(266519))))
                        oItem.Tag = Val(SessionState.Clean(dr.Item(ManifestDataHolder.GetString2(26016))))
                        Dim added As ListViewItem = Lst_IT.Items.Add(oItem)
                    End If
                Next
            Else
                ' Holds tags already listed, so the second and third filters skip rows the first
                ' filter added.
                Dim newArrChild As New ArrayList
                Dim rowsByName() As DataRow = DSGetLedgerData.Tables(ManifestDataHolder.GetString2(268391)).Select(ManifestDataHolder.GetString2(268460) & SessionState.ToStr(ActId) & ManifestDataHolder.GetString2(12688), ManifestDataHolder.GetString2(266488))
                For Each dr As DataRow In rowsByName
                    If DSGetLedgerData.Tables(ManifestDataHolder.GetString2(268391)).Select(ManifestDataHolder.GetString2(268437) & SessionState.ToStr(SessionState.Clean(dr.Item(ManifestDataHolder.GetString2(21130)))) & ManifestDataHolder.GetString2(12688)).Length <= ManifestKeyHolder.GetInt(162876) Then
                        oItem = New ListViewItem(SessionState.Clean(dr.Item(ManifestDataHolder.GetString2(21130))))
                        oItem.Tag = Val(SessionState.Clean(dr.Item(ManifestDataHolder.GetString2(26016))))
                        Dim tempSubItm As ListViewItem.ListViewSubItem = oItem.SubItems.Add(SessionState.Clean(dr.Item(ManifestDataHolder.GetString2(266519))))
                        Dim index As Integer = newArrChild.Add(oItem.Tag)
                        Dim added As ListViewItem = Lst_IT.Items.Add(oItem)
                    End If
                Next
                Dim rowsByStart() As DataRow = DSGetLedgerData.Tables(ManifestDataHolder.GetString2(268391)).Select(ManifestDataHolder.GetString2(268523) & SessionState.ToStr(ActId) & ManifestDataHolder.GetString2(14665), ManifestDataHolder.GetString2(266488))
                For Each dr As DataRow In rowsByStart
                    If DSGetLedgerData.Tables(ManifestDataHolder.GetString2(268391)).Select(ManifestDataHolder.GetString2(268437) & SessionState.ToStr(SessionState.Clean(dr.Item(ManifestDataHolder.GetString2(21130)))) & ManifestDataHolder.GetString2(12688)).Length <= ManifestKeyHolder.GetInt(162888) Then
                        oItem = New ListViewItem(SessionState.Clean(dr.Item(ManifestDataHolder.GetString2(21130))))
                        oItem.Tag = Val(SessionState.Clean(dr.Item(ManifestDataHolder.GetString2(26016))))
                        Dim tempSubItm As ListViewItem.ListViewSubItem = oItem.SubItems.Add(SessionState.Clean(dr.Item(ManifestDataHolder.GetString2(266519))))
                        If Not newArrChild.Contains(oItem.Tag) Then
                            Dim index As Integer = newArrChild.Add(oItem.Tag)
                            Dim added As ListViewItem = Lst_IT.Items.Add(oItem)
                        End If
                    End If
                Next
                Dim rowsByPart() As DataRow = DSGetLedgerData.Tables(ManifestDataHolder.GetString2(268391)).Select(ManifestDataHolder.GetString2(268596) & SessionState.ToStr(ActId) & ManifestDataHolder.GetString2(14665), ManifestDataHolder.GetString2(266488))
                For Each dr As DataRow In rowsByPart
                    If DSGetLedgerData.Tables(ManifestDataHolder.GetString2(268391)).Select(ManifestDataHolder.GetString2(268437) & SessionState.ToStr(SessionState.Clean(dr.Item(ManifestDataHolder.GetString2(21130)))) & ManifestDataHolder.GetString2(12688)).Length <= ManifestKeyHolder.GetInt(162900) Then
                        oItem = New ListViewItem(SessionState.Clean(dr.Item(ManifestDataHolder.GetString2(21130))))
                        oItem.Tag = Val(SessionState.Clean(dr.Item(ManifestDataHolder.GetString2(26016))))
                        Dim tempSubItm As ListViewItem.ListViewSubItem = oItem.SubItems.Add(SessionState.Clean(dr.Item(ManifestDataHolder.GetString2(266519))))
                        If Not newArrChild.Contains(oItem.Tag) Then
                            Dim index As Integer = newArrChild.Add(oItem.Tag)
                            Dim added As ListViewItem = Lst_IT.Items.Add(oItem)
                        End If
                    End If
                Next
            End If
        Else
            If StringConverter2.AsString(ActId) = "" Then
                ' Same listing as the branch above, but limited to rows whose type matches the
                ' parent's item type.
                Dim t() As DataRow = DSGetLedgerData.Tables(ManifestDataHolder.GetString2(268391)).Select(ManifestDataHolder.GetString2(268671) & itemType & ManifestDataHolder.GetString2(12688), ManifestDataHolder.GetString2(266488))
                For Each dr As DataRow In t
                    If DSGetLedgerData.Tables(ManifestDataHolder.GetString2(268391)).Select(ManifestDataHolder.GetString2(268437) & SessionState.ToStr(SessionState.Clean(dr.Item(ManifestDataHolder.GetString2(21130)))) & ManifestDataHolder.GetString2(12688)).Length <= ManifestKeyHolder.GetInt(162920) Then
                        oItem = New ListViewItem(SessionState.Clean(dr.Item(ManifestDataHolder.GetString2(21130))))
                        Dim tempSubItm As ListViewItem.ListViewSubItem = oItem.SubItems.Add(SessionState.Clean(dr.Item(ManifestDataHolder.GetString2(266519))))
                        oItem.Tag = Val(SessionState.Clean(dr.Item(ManifestDataHolder.GetString2(26016))))
                        Dim added As ListViewItem = Lst_IT.Items.Add(oItem)
                    End If
                Next
            Else
                Dim newArrChild As New ArrayList
                ' The type condition is joined after the name filter, so every pass is limited to
                ' the parent's item type.
                Dim rowsByName() As DataRow = DSGetLedgerData.Tables(ManifestDataHolder.GetString2(268391)).Select(ManifestDataHolder.GetString2(268460) & SessionState.ToStr(ActId) & ManifestDataHolder.GetString2(268726) & itemType & ManifestDataHolder.GetString2(12688), ManifestDataHolder.GetString2(266488))
                For Each dr As DataRow In rowsByName
                    If DSGetLedgerData.Tables(ManifestDataHolder.GetString2(268391)).Select(ManifestDataHolder.GetString2(268437) & SessionState.ToStr(SessionState.Clean(dr.Item(ManifestDataHolder.GetString2(21130)))) & ManifestDataHolder.GetString2(12688)).Length <= ManifestKeyHolder.GetInt(162956) Then
                        oItem = New ListViewItem(SessionState.Clean(dr.Item(ManifestDataHolder.GetString2(21130))))
                        oItem.Tag = Val(SessionState.Clean(dr.Item(ManifestDataHolder.GetString2(26016))))
                        Dim tempSubItm As ListViewItem.ListViewSubItem = oItem.SubItems.Add(SessionState.Clean(dr.Item(ManifestDataHolder.GetString2(266519))))
                        Dim index As Integer = newArrChild.Add(oItem.Tag)
                        Dim added As ListViewItem = Lst_IT.Items.Add(oItem)
                    End If
                Next
                Dim rowsByStart() As DataRow = DSGetLedgerData.Tables(ManifestDataHolder.GetString2(268391)).Select(ManifestDataHolder.GetString2(268523) & SessionState.ToStr(ActId) & ManifestDataHolder.GetString2(268757) & itemType & ManifestDataHolder.GetString2(12688), ManifestDataHolder.GetString2(266488))
                For Each dr As DataRow In rowsByStart
                    If DSGetLedgerData.Tables(ManifestDataHolder.GetString2(268391)).Select(ManifestDataHolder.GetString2(268437) & SessionState.ToStr(SessionState.Clean(dr.Item(ManifestDataHolder.GetString2(21130)))) & ManifestDataHolder.GetString2(12688)).Length <= ManifestKeyHolder.GetInt(162992) Then
                        oItem = New ListViewItem(SessionState.Clean(dr.Item(ManifestDataHolder.GetString2(21130))))
                        oItem.Tag = Val(SessionState.Clean(dr.Item(ManifestDataHolder.GetString2(26016))))
                        Dim tempSubItm As ListViewItem.ListViewSubItem = oItem.SubItems.Add(SessionState.Clean(dr.Item(ManifestDataHolder.GetString2(266519))))
                        If Not newArrChild.Contains(oItem.Tag) Then
                            Dim index As Integer = newArrChild.Add(oItem.Tag)
                            Dim added As ListViewItem = Lst_IT.Items.Add(oItem)
                        End If
                    End If
                Next
                Dim rowsByPart() As DataRow = DSGetLedgerData.Tables(ManifestDataHolder.GetString2(268391)).Select(ManifestDataHolder.GetString2(268596) & SessionState.ToStr(ActId) & ManifestDataHolder.GetString2(268757) & itemType & ManifestDataHolder.GetString2(12688), ManifestDataHolder.GetString2(266488))
                For Each dr As DataRow In rowsByPart
                    If DSGetLedgerData.Tables(ManifestDataHolder.GetString2(268391)).Select(ManifestDataHolder.GetString2(268437) & SessionState.ToStr(SessionState.Clean(dr.Item(ManifestDataHolder.GetString2(21130)))) & ManifestDataHolder.GetString2(12688)).Length <= ManifestKeyHolder.GetInt(163028) Then
                        oItem = New ListViewItem(SessionState.Clean(dr.Item(ManifestDataHolder.GetString2(21130))))
                        oItem.Tag = Val(SessionState.Clean(dr.Item(ManifestDataHolder.GetString2(26016))))
                        Dim tempSubItm As ListViewItem.ListViewSubItem = oItem.SubItems.Add(SessionState.Clean(dr.Item(ManifestDataHolder.GetString2(266519))))
                        If Not newArrChild.Contains(oItem.Tag) Then
                            Dim index As Integer = newArrChild.Add(oItem.Tag)
                            Dim added As ListViewItem = Lst_IT.Items.Add(oItem)
                        End If
                    End If
                Next
            End If
        End If

        ' Pre-selects a row, as LoadLI does, so a confirm key in txt_IT has a SelectedItems entry
        ' to take.
        If Lst_IT.Items.Count > ManifestKeyHolder.GetInt(163036) Then
            Lst_IT.Items(ManifestKeyHolder.GetInt(163040)).Selected = ManifestKeyHolder.GetInt(163044) <> 0
        End If
        WebControlCS.UtilHelper.SetLVRowColors(Lst_IT)
    End Sub

    ''' <summary>
    ''' Adds, below the given node, a child node for each row the configured filter selects with
    ''' that node's tag, then recurses into each child, so the depth follows the data. CStr on the
    ''' tag turns 12.0 into "12" for the filter. An exception at one level stops the remaining
    ''' siblings at that level, while the caller carries on with its own loop.
    ''' </summary>
    Private Sub LoadFamilyTree(ByVal sender As System.Windows.Forms.TreeNode)
        Try
            Dim tr() As DataRow
            tr = DSGetLedgerData.Tables(ManifestDataHolder.GetString2(266418)).Select(ManifestDataHolder.GetString2(26326) & CStr(sender.Tag))
            For Each dr As DataRow In tr
                Dim oNode As New System.Windows.Forms.TreeNode(SessionState.Clean(dr.Item(ManifestDataHolder.GetString2(21130))))
                oNode.Tag = Val(SessionState.Clean(dr.Item(ManifestDataHolder.GetString2(26016))))
                ' Uses the same ActParent rule as LoadTreeview, so a match at any depth can become
                ' the selected node.
                If dr.Item(ManifestDataHolder.GetString2(96981)) = Acc_tp_Value_id Then
                    ActParent = oNode
                End If
                Dim ot As Integer = sender.Nodes.Add(oNode)
                LoadFamilyTree(oNode)
                If oNode.Nodes.Count = 0 Then
                    oNode.NodeFont = New Font(ManifestDataHolder.GetString2(33193), ManifestKeyHolder.DecodeFloat(163056), CType(ManifestKeyHolder.GetInt(163060), FontStyle))
                End If
            Next
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Commits the selected lst_Grps row into txt_Under when a row is selected, txt_Under has text
    ''' and the list's focus state equals the configured flag. cmb's index comes from a sub-item
    ''' through Val minus an offset: text that is not numeric gives Val 0, and an out-of-range index
    ''' throws, which the Try ignores, leaving cmb as it was.
    ''' </summary>
    Private Sub txt_Under_LostFocus(ByVal sender As Object, ByVal e As EventArgs) Handles txt_Under.LostFocus
        If lst_Grps.SelectedItems.Count > ManifestKeyHolder.GetInt(163068) And StringConverter2.AsString(txt_Under.Text) <> "" And lst_Grps.Focused = (ManifestKeyHolder.GetInt(163080) <> 0) Then
            txt_Under.Text = lst_Grps.SelectedItems(ManifestKeyHolder.GetInt(163084)).Text
            txt_Under.Tag = lst_Grps.SelectedItems(ManifestKeyHolder.GetInt(163088)).Tag
            lst_Grps.Visible = ManifestKeyHolder.GetInt(163092) <> 0
            Try
                cmb.SelectedIndex = CInt(Val(SessionState.Clean(lst_Grps.SelectedItems(ManifestKeyHolder.GetInt(163096)).SubItems(ManifestKeyHolder.GetInt(163100)).Text)) - ManifestKeyHolder.GetConstant(163104))
            Catch ex As Exception
            End Try
        ElseIf Not lst_Grps.Focused Then
            lst_Grps.Visible = ManifestKeyHolder.GetInt(163112) <> 0
        End If
    End Sub

    ''' <summary>
    ''' Looks up the row for id and reads its class column. If Val of that value equals either of
    ''' two configured constants, one type string is returned, otherwise another; with no row it
    ''' returns "", which LoadLedger treats as no type filter.
    ''' </summary>
    Private Function GetItemType(ByVal id As Integer) As String
        Dim itemType As String
        Dim drs() As DataRow = DSGetLedgerData.Tables(ManifestDataHolder.GetString2(265271)).Select(ManifestDataHolder.GetString2(230741) & id.ToString())
        If drs.Length > ManifestKeyHolder.GetInt(163116) Then
            If Val(SessionState.Clean(drs(ManifestKeyHolder.GetInt(163120)).Item(ManifestDataHolder.GetString2(266519)))) = ManifestKeyHolder.GetConstant(163124) Or Val(SessionState.Clean(drs(ManifestKeyHolder.GetInt(163132)).Item(ManifestDataHolder.GetString2(266519)))) = ManifestKeyHolder.GetConstant(163136) Then
                itemType = ManifestDataHolder.GetString2(12908)
            Else
                itemType = ManifestDataHolder.GetString2(268790)
            End If
        Else
            itemType = ""
        End If
        Return itemType
    End Function

    Private Sub txt_Under_GotFocus(ByVal sender As Object, ByVal e As EventArgs) Handles txt_Under.GotFocus
        lst_Grps.Visible = ManifestKeyHolder.GetInt(163144) <> 0
    End Sub

    ''' <summary>
    ''' The branches are tested in order and the first match wins: navigation keys move focus into a
    ''' non-empty list, a confirm key takes the current selection, a configured key pattern on the
    ''' configured text length filters the list, further keys set isModifyMode, and a last key takes
    ''' the list's first row, not the selected one.
    ''' </summary>
    Private Sub txt_Under_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Under.KeyDown
        If e.KeyCode = ManifestKeyHolder.GetInt(163148) Or e.KeyCode = ManifestKeyHolder.GetInt(163152) Then
            e.Handled = ManifestKeyHolder.GetInt(163156) <> 0
            If lst_Grps.Items.Count > ManifestKeyHolder.GetInt(163160) Then
                Dim isFocused As Boolean = lst_Grps.Focus()
                e.Handled = ManifestKeyHolder.GetInt(163164) <> 0
            End If
        ElseIf e.KeyCode = ManifestKeyHolder.GetInt(163168) Then
            ' Reads the current selection, which LoadLI pre-selects. Nothing is taken when the
            ' list is empty.
            If lst_Grps.SelectedItems.Count > 0 Then
                txt_Under.Text = lst_Grps.SelectedItems(ManifestKeyHolder.GetInt(163172)).Text
                txt_Under.Tag = lst_Grps.SelectedItems(ManifestKeyHolder.GetInt(163176)).Tag
            End If
            Try
                ' This runs even when nothing is selected. Indexing SelectedItems then throws, the
                ' Catch ignores it, and cmb stays as it was.
                cmb.SelectedIndex = CInt(Val(SessionState.Clean(lst_Grps.SelectedItems(ManifestKeyHolder.GetInt(163180)).SubItems(ManifestKeyHolder.GetInt(163184)).Text)) - ManifestKeyHolder.GetConstant(163188))
            Catch ex As Exception
            End Try
        ElseIf (e.KeyCode = ManifestKeyHolder.GetInt(163196)) = (ManifestKeyHolder.GetInt(163200) <> 0) And (e.KeyCode = ManifestKeyHolder.GetInt(163204)) = (ManifestKeyHolder.GetInt(163208) <> 0) And txt_Under.TextLength = ManifestKeyHolder.GetInt(163212) And (e.KeyCode = ManifestKeyHolder.GetInt(163216)) = (ManifestKeyHolder.GetInt(163220) <> 0) Then
            ' The key is appended by its Keys name, so the A key adds "A" and the top-row 1 key
            ' adds "D1". If no row matches the extended text, the key is marked handled; otherwise
            ' LoadLI is rerun with that text.
            If DSGetLedgerData.Tables(ManifestDataHolder.GetString2(266418)).Select(ManifestDataHolder.GetString2(268352) & SessionState.ToLikeStr(txt_Under.Text & e.KeyCode.ToString()) & ManifestDataHolder.GetString2(14665), ManifestDataHolder.GetString2(266488)).Length = 0 Then
                e.Handled = ManifestKeyHolder.GetInt(163224) <> 0
            Else
                LoadLI(txt_Under.Text & e.KeyCode.ToString())
            End If
        ElseIf e.KeyCode = ManifestKeyHolder.GetInt(163228) Or e.KeyCode = ManifestKeyHolder.GetInt(163232) Or txt_Under.TextLength > ManifestKeyHolder.GetInt(163236) Then
            ' Only sets the flag; txt_Under_TextChanged reads it on the next text change to set
            ' the list's visibility.
            isModifyMode = ManifestKeyHolder.GetInt(163240) <> 0
        ElseIf e.KeyCode = ManifestKeyHolder.GetInt(163244) Then
            If lst_Grps.Items.Count > ManifestKeyHolder.GetInt(163248) Then
                ' Takes the first row in the list whatever is selected, then hides the list.
                txt_Under.Text = lst_Grps.Items(ManifestKeyHolder.GetInt(163252)).Text
                txt_Under.Tag = lst_Grps.Items(ManifestKeyHolder.GetInt(163256)).Tag
                lst_Grps.Visible = ManifestKeyHolder.GetInt(163260) <> 0
            End If
        End If
    End Sub

    Private Function IsValidEntry() As Boolean
        Dim isValid As Boolean
        If StringConverter2.AsString(txt_DName.Text) = "" Then
            Dim res As DialogResult = MessageBox.Show(ManifestDataHolder.GetString2(268795), ManifestDataHolder.GetString2(267655), CType(ManifestKeyHolder.GetInt(163268), MessageBoxButtons), CType(ManifestKeyHolder.GetInt(163272), MessageBoxIcon))
            Dim isFocused As Boolean = txt_DName.Focus()
            isValid = ManifestKeyHolder.GetInt(163276) <> 0
        ElseIf StringConverter2.AsString(txt_Under.Text) = "" Then
            Dim res As DialogResult = MessageBox.Show(ManifestDataHolder.GetString2(268876), ManifestDataHolder.GetString2(267655), CType(ManifestKeyHolder.GetInt(163284), MessageBoxButtons), CType(ManifestKeyHolder.GetInt(163288), MessageBoxIcon))
            Dim isFocused As Boolean = txt_Under.Focus()
            isValid = ManifestKeyHolder.GetInt(163292) <> 0
        Else
            If Val(SessionState.Clean(txt_Under.Tag)) = ManifestKeyHolder.GetConstant(163296) Then
                If DSGetLedgerData.Tables(ManifestDataHolder.GetString2(266418)).Select(ManifestDataHolder.GetString2(28257) & SessionState.ToStr(StringConverter2.AsString(txt_Under.Text)) & ManifestDataHolder.GetString2(12688)).Length = 0 Then
                    Dim res As DialogResult = MessageBox.Show(ManifestDataHolder.GetString2(268945), ManifestDataHolder.GetString2(267655), CType(ManifestKeyHolder.GetInt(163304), MessageBoxButtons), CType(ManifestKeyHolder.GetInt(163308), MessageBoxIcon))
                    Dim isFocused As Boolean = txt_Under.Focus()
                    isValid = ManifestKeyHolder.GetInt(163312) <> 0
                    Return isValid
                End If
            End If
            If Not Acc_ModifyMode Then
                If DSGetLedgerData.Tables(ManifestDataHolder.GetString2(266418)).Select(ManifestDataHolder.GetString2(28257) & SessionState.ToStr(StringConverter2.AsString(txt_DName.Text)) & ManifestDataHolder.GetString2(12688)).Length > ManifestKeyHolder.GetInt(163316) Then
                    Dim res As DialogResult = MessageBox.Show(ManifestDataHolder.GetString2(269060), ManifestDataHolder.GetString2(267655), CType(ManifestKeyHolder.GetInt(163320), MessageBoxButtons), CType(ManifestKeyHolder.GetInt(163324), MessageBoxIcon))
                    Dim isFocused As Boolean = txt_DName.Focus()
                    isValid = ManifestKeyHolder.GetInt(163328) <> 0
                    Return isValid
                End If
            End If
            isValid = ManifestKeyHolder.GetInt(163332) <> 0
        End If
        Return isValid
    End Function

    ''' <summary>
    ''' Runs the removal text for Acc_Value_id with no parameter command. Success uses the same rule
    ''' as the save methods: a count other than the configured failure value and an empty
    ''' AppSettings.LastMessage.
    ''' </summary>
    Private Function RemoveAccount() As Boolean
        oRemoteServer.InitialiseConn(AppSettings.ReportSubtitle, AppSettings.ReportFileName & AppSettings.InputFile, AppPaths2.GetPath(), ManifestKeyHolder.GetInt(163336))
        Dim isRemoved As Boolean
        If CInt(oRemoteServer.ExecuteNonQueryNew(AppSettings.ReportSubtitle, ManifestDataHolder.GetString2(269173) & Acc_Value_id.ToString(), AppSettings.LastMessage, Nothing)) = ManifestKeyHolder.GetInt(163340) Or StringConverter2.AsString(AppSettings.LastMessage) <> "" Then
            isRemoved = ManifestKeyHolder.GetInt(163352) <> 0
        Else
            isRemoved = ManifestKeyHolder.GetInt(163356) <> 0
        End If
        Return isRemoved
    End Function

    Private Sub frm_LedgerMaster_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' Fires on the configured key with Ctrl held, and only while a record is loaded for
        ' editing.
        If e.KeyCode = ManifestKeyHolder.GetInt(163360) And e.Control And Acc_ModifyMode Then
            If RemoveAccount() Then
                ' State is reset before the refetch, so the rebuilt tree has no ActParent and
                ' nothing is selected afterwards.
                SetDefaultSetting()
                GetNewBinding()
                LoadTreeview()
                LoadLedger("")
                LoadLI("")
            End If
        End If
    End Sub

    ''' <summary>
    ''' Order matters: the DataSet must be fetched before the tree and lists are built, and
    ''' LoadTreeview must run before the mode is chosen, because ActParent is found from the id a
    ''' SendOption method stored. An exception anywhere here ends setup without a message.
    ''' </summary>
    Private Sub frm_LedgerMaster_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        Try
            cmb.SelectedIndex = ManifestKeyHolder.GetInt(163364)
            GetNewBinding()
            LoadTreeview()
            LoadLedger("")
            LoadLI("")
            ' Add mode under a fixed parent: the parent is shown and locked, cmb starts from the
            ' parent's class, and the parent's linked item is copied when that item row exists.
            If OpenForAdd Then
                txt_Under.Text = _DispName
                txt_Under.Tag = Acc_Value_id
                txt_Under.Enabled = ManifestKeyHolder.GetInt(163368) <> 0
                Dim dras() As DataRow = DSGetLedgerData.Tables(ManifestDataHolder.GetString2(265271)).Select(ManifestDataHolder.GetString2(230741) & CStr(Acc_Value_id))
                Dim itemTag As String = ""
                If dras.Length > ManifestKeyHolder.GetInt(163372) Then
                    ' The stored class goes through CDbl then CInt, so "3" becomes 3, before the
                    ' configured offset is subtracted.
                    Dim accClass As Integer = CInt(CDbl(dras(ManifestKeyHolder.GetInt(163376)).Item(ManifestDataHolder.GetString2(265294))))
                    cmb.SelectedIndex = accClass - ManifestKeyHolder.GetInt(163380)
                    itemTag = CStr(dras(ManifestKeyHolder.GetInt(163384)).Item(ManifestDataHolder.GetString2(267024)))
                    If Len(StringConverter2.AsString(itemTag)) <> 0 Then
                        Dim drs_it() As DataRow = DSGetLedgerData.Tables(ManifestDataHolder.GetString2(268391)).Select(ManifestDataHolder.GetString2(230741) & itemTag)
                        If drs_it.Length > ManifestKeyHolder.GetInt(163388) Then
                            txt_IT.Text = CStr(drs_it(ManifestKeyHolder.GetInt(163392)).Item(ManifestDataHolder.GetString2(135666)))
                            ' If the parent's linked item has no row, txt_IT stays empty and
                            ' untagged, so the new record is saved without an item.
                            txt_IT.Tag = itemTag
                        End If
                    End If
                    Dim isFocused As Boolean = txt_DName.Focus()
                End If
                ' Acc_tp_Value_id holds the parent id at this point, so ActParent is the parent's
                ' node. If that node was not found, nothing is selected or expanded.
                trv_Grps.SelectedNode = ActParent
                If Not trv_Grps.SelectedNode Is Nothing Then trv_Grps.SelectedNode.ExpandAll()
                ' Acc_Value_id stops holding the parent id, so nothing later treats the parent as
                ' the record being edited.
                Acc_Value_id = ManifestKeyHolder.GetInt(163396)
            ElseIf ActParent IsNot Nothing Then
                trv_Grps.SelectedNode = ActParent
                trv_Grps.SelectedNode.ExpandAll()
                Acc_ModifyMode = ManifestKeyHolder.GetInt(163400) <> 0
                LoadForAddAccount()
                Btn_save.Text = ManifestDataHolder.GetString2(267009)
                txt_Under.Enabled = ManifestKeyHolder.GetInt(163404) <> 0
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Every text change, including those made in code by the picker handlers and by Clear, reruns
    ''' LoadLI filtered by the current text. isModifyMode is read once and reset.
    ''' </summary>
    Private Sub txt_Under_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles txt_Under.TextChanged
        If isModifyMode Then
            isModifyMode = ManifestKeyHolder.GetInt(163408) <> 0
            lst_Grps.Visible = ManifestKeyHolder.GetInt(163412) <> 0
        End If
        LoadLI(txt_Under.Text)
    End Sub

    ''' <summary>
    ''' The list stays visible while focus moves back to txt_Under; only focus going elsewhere
    ''' changes its visibility.
    ''' </summary>
    Private Sub lst_Grps_LostFocus(ByVal sender As Object, ByVal e As EventArgs) Handles lst_Grps.LostFocus
        If Not txt_Under.Focused Then
            lst_Grps.Visible = ManifestKeyHolder.GetInt(163416) <> 0
        End If
    End Sub

    ''' <summary>
    ''' On the configured key the selected row is committed to txt_Under, cmb is set from its
    ''' sub-item (a failure there is ignored), and focus moves to cmb.
    ''' </summary>
    Private Sub lst_Grps_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles lst_Grps.KeyDown
        If e.KeyCode = ManifestKeyHolder.GetInt(163420) Then
            txt_Under.Text = lst_Grps.SelectedItems(ManifestKeyHolder.GetInt(163424)).Text
            txt_Under.Tag = lst_Grps.SelectedItems(ManifestKeyHolder.GetInt(163428)).Tag
            Try
                cmb.SelectedIndex = CInt(Val(SessionState.Clean(lst_Grps.SelectedItems(ManifestKeyHolder.GetInt(163432)).SubItems(ManifestKeyHolder.GetInt(163436)).Text)) - ManifestKeyHolder.GetConstant(163440))
            Catch ex As Exception
            End Try
            cmb.Enabled = ManifestKeyHolder.GetInt(163448) <> 0
            Dim isFocused As Boolean = cmb.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Commits the clicked row like the key handler above, but only when a row is selected.
    ''' </summary>
    Private Sub lst_Grps_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lst_Grps.MouseClick
        If lst_Grps.SelectedItems.Count > ManifestKeyHolder.GetInt(163452) Then
            txt_Under.Text = lst_Grps.SelectedItems(ManifestKeyHolder.GetInt(163456)).Text
            txt_Under.Tag = lst_Grps.SelectedItems(ManifestKeyHolder.GetInt(163460)).Tag
            Try
                cmb.SelectedIndex = CInt(Val(SessionState.Clean(lst_Grps.SelectedItems(ManifestKeyHolder.GetInt(163464)).SubItems(ManifestKeyHolder.GetInt(163468)).Text)) - ManifestKeyHolder.GetConstant(163472))
            Catch ex As Exception
            End Try
            cmb.Enabled = ManifestKeyHolder.GetInt(163480) <> 0
            Dim isFocused As Boolean = cmb.Focus()
        End If
    End Sub

    Private Sub lst_Grps_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles lst_Grps.SelectedIndexChanged
        Dim selCount As Integer = lst_Grps.SelectedItems.Count
    End Sub

    ''' <summary>
    ''' Tree clicks are refused in the caller-driven modes. A node whose tag equals the first root's
    ''' tag is ignored. Otherwise ArrChild is rebuilt before LoadForAddAccount runs, so when that
    ''' method sets txt_Under.Text, the LoadLI call it triggers already leaves out the clicked
    ''' node's subtree.
    ''' </summary>
    Private Sub trv_Grps_NodeMouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeNodeMouseClickEventArgs) Handles trv_Grps.NodeMouseClick
        If opentp_foracc Or OpenForAdd Then
            Dim res As DialogResult = MessageBox.Show(ManifestDataHolder.GetString2(269240))
        ElseIf e.Node.Tag <> trv_Grps.Nodes(ManifestKeyHolder.GetInt(163488)).Tag Then
            trv_Grps.SelectedNode = e.Node
            Acc_Value_id = CInt(trv_Grps.SelectedNode.Tag)
            ArrChild = New ArrayList
            FillChildList(trv_Grps.SelectedNode)
            ' Switches to edit mode only when the record table has a row for the clicked id, using
            ' the same filter form as GetDisplayName.
            If DSGetLedgerData.Tables(ManifestDataHolder.GetString2(265271)).Select(ManifestDataHolder.GetString2(28337) & CStr(Acc_Value_id) & ManifestDataHolder.GetString2(12688)).Length > ManifestKeyHolder.GetInt(163496) Then
                Acc_ModifyMode = ManifestKeyHolder.GetInt(163500) <> 0
                LoadForAddAccount()
                Btn_save.Text = ManifestDataHolder.GetString2(267009)
                btn_Delete.Visible = ManifestKeyHolder.GetInt(163504) <> 0
            End If
        End If
    End Sub

    Private Sub txt_DName_GotFocus(ByVal sender As Object, ByVal e As EventArgs) Handles txt_DName.GotFocus
        Dim cmpResult As Integer = String.Compare(StringConverter2.AsString(txt_DName.Text), "", ManifestKeyHolder.GetInt(163508) <> 0)
    End Sub

    ''' <summary>
    ''' Commits the selected Lst_IT row only while no item is tagged, so an item already chosen is
    ''' not replaced when focus leaves. Focus then moves to Btn_save.
    ''' </summary>
    Private Sub txt_IT_LostFocus(ByVal sender As Object, ByVal e As EventArgs) Handles txt_IT.LostFocus
        If Lst_IT.SelectedItems.Count > ManifestKeyHolder.GetInt(163512) And StringConverter2.AsString(txt_IT.Text) <> "" And Lst_IT.Focused = (ManifestKeyHolder.GetInt(163524) <> 0) And txt_IT.Tag Is Nothing Then
            txt_IT.Text = Lst_IT.SelectedItems(ManifestKeyHolder.GetInt(163528)).Text
            txt_IT.Tag = Lst_IT.SelectedItems(ManifestKeyHolder.GetInt(163532)).Tag
            Lst_IT.Visible = ManifestKeyHolder.GetInt(163536) <> 0
            Dim isFocused As Boolean = Btn_save.Focus()
        ElseIf Not Lst_IT.Focused Then
            Lst_IT.Visible = ManifestKeyHolder.GetInt(163540) <> 0
        End If
    End Sub

    ''' <summary>
    ''' Reloads Lst_IT for the current text before showing it, so the list matches what is typed and
    ''' the current parent's item type.
    ''' </summary>
    Private Sub txt_IT_GotFocus(ByVal sender As Object, ByVal e As EventArgs) Handles txt_IT.GotFocus
        LoadLedger(txt_IT.Text)
        Lst_IT.Visible = ManifestKeyHolder.GetInt(163544) <> 0
    End Sub

    ''' <summary>
    ''' Same branch order as txt_Under_KeyDown, with one more branch: once an item is tagged, other
    ''' keys only change Lst_IT's visibility and no filtering runs. The tag is dropped when the text
    ''' becomes empty (see txt_IT_TextChanged). The prefix test uses its own table key before
    ''' LoadLedger is called.
    ''' </summary>
    Private Sub txt_IT_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_IT.KeyDown
        If e.KeyCode = ManifestKeyHolder.GetInt(163548) Or e.KeyCode = ManifestKeyHolder.GetInt(163552) Then
            If Lst_IT.Items.Count > ManifestKeyHolder.GetInt(163556) Then
                Dim isFocused As Boolean = Lst_IT.Focus()
                e.Handled = ManifestKeyHolder.GetInt(163560) <> 0
            End If
        ElseIf e.KeyCode = ManifestKeyHolder.GetInt(163564) And txt_IT.Tag Is Nothing Then
            If Lst_IT.SelectedItems.Count > 0 Then
                txt_IT.Text = Lst_IT.SelectedItems(ManifestKeyHolder.GetInt(163568)).Text
                txt_IT.Tag = Lst_IT.SelectedItems(ManifestKeyHolder.GetInt(163572)).Tag
            End If
        ElseIf txt_IT.Tag IsNot Nothing Then
            Lst_IT.Visible = ManifestKeyHolder.GetInt(163576) <> 0
        ElseIf (e.KeyCode = ManifestKeyHolder.GetInt(163580)) = (ManifestKeyHolder.GetInt(163584) <> 0) And (e.KeyCode = ManifestKeyHolder.GetInt(163588)) = (ManifestKeyHolder.GetInt(163592) <> 0) And txt_IT.TextLength = ManifestKeyHolder.GetInt(163596) And (e.KeyCode = ManifestKeyHolder.GetInt(163600)) = (ManifestKeyHolder.GetInt(163604) <> 0) And (e.KeyCode = ManifestKeyHolder.GetInt(163608)) = (ManifestKeyHolder.GetInt(163612) <> 0) And (e.KeyCode = ManifestKeyHolder.GetInt(163616)) = (ManifestKeyHolder.GetInt(163620) <> 0) And (e.KeyCode = ManifestKeyHolder.GetInt(163624)) = (ManifestKeyHolder.GetInt(163628) <> 0) And (e.KeyCode = ManifestKeyHolder.GetInt(163632)) = (ManifestKeyHolder.GetInt(163636) <> 0) Then
            If DSGetLedgerData.Tables(ManifestDataHolder.GetString2(269277)).Select(ManifestDataHolder.GetString2(268352) & SessionState.ToStr(txt_IT.Text & e.KeyCode.ToString()) & ManifestDataHolder.GetString2(14665), ManifestDataHolder.GetString2(266488)).Length = 0 Then
                e.Handled = ManifestKeyHolder.GetInt(163640) <> 0
            Else
                LoadLedger(txt_IT.Text & e.KeyCode.ToString())
            End If
        ElseIf e.KeyCode = ManifestKeyHolder.GetInt(163644) Or e.KeyCode = ManifestKeyHolder.GetInt(163648) Or txt_IT.TextLength > ManifestKeyHolder.GetInt(163652) Then
            isModifyMode = ManifestKeyHolder.GetInt(163656) <> 0
        ElseIf e.KeyCode = ManifestKeyHolder.GetInt(163660) Then
            ' With an empty box, the key clears the item and moves on to Btn_save, so the record
            ' is saved with no item.
            If Len(StringConverter2.AsString(txt_IT.Text)) = 0 Then
                txt_IT.Tag = Nothing
                Lst_IT.Visible = ManifestKeyHolder.GetInt(163664) <> 0
                Dim isFocused As Boolean = Btn_save.Focus()
            ElseIf Lst_IT.Items.Count > ManifestKeyHolder.GetInt(163668) Then
                ' Otherwise the first listed row is taken, whatever is selected.
                txt_IT.Text = Lst_IT.Items(ManifestKeyHolder.GetInt(163672)).Text
                txt_IT.Tag = Lst_IT.Items(ManifestKeyHolder.GetInt(163676)).Tag
                Lst_IT.Visible = ManifestKeyHolder.GetInt(163680) <> 0
                Dim isFocused As Boolean = Btn_save.Focus()
            End If
        End If
    End Sub

    Private Sub Lst_IT_LostFocus(ByVal sender As Object, ByVal e As EventArgs) Handles Lst_IT.LostFocus
        If Not txt_IT.Focused Then
            Lst_IT.Visible = ManifestKeyHolder.GetInt(163684) <> 0
        End If
    End Sub

    ''' <summary>
    ''' Commits the selected row on the configured key and moves focus to Btn_save.
    ''' </summary>
    Private Sub Lst_IT_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Lst_IT.KeyDown
        If e.KeyCode = ManifestKeyHolder.GetInt(163688) Then
            txt_IT.Text = Lst_IT.SelectedItems(ManifestKeyHolder.GetInt(163692)).Text
            txt_IT.Tag = Lst_IT.SelectedItems(ManifestKeyHolder.GetInt(163696)).Tag
            Dim isFocused As Boolean = Btn_save.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Commits the clicked row only when one is selected, then moves focus to Btn_save.
    ''' </summary>
    Private Sub Lst_IT_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Lst_IT.MouseClick
        If Lst_IT.SelectedItems.Count > ManifestKeyHolder.GetInt(163700) Then
            txt_IT.Text = Lst_IT.SelectedItems(ManifestKeyHolder.GetInt(163704)).Text
            txt_IT.Tag = Lst_IT.SelectedItems(ManifestKeyHolder.GetInt(163708)).Tag
            Dim isFocused As Boolean = Btn_save.Focus()
        End If
    End Sub

    Private Sub Lst_IT_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles Lst_IT.SelectedIndexChanged
        Dim selCount As Integer = Lst_IT.SelectedItems.Count
    End Sub

    ''' <summary>
    ''' Emptying the box drops the tag, which makes SaveAccount and UpdateLedger send an empty
    ''' string for the item parameter.
    ''' </summary>
    Private Sub txt_IT_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles txt_IT.TextChanged
        If isModifyMode Then
            isModifyMode = ManifestKeyHolder.GetInt(163716) <> 0
            LoadLedger(txt_IT.Text)
        End If
        If Len(StringConverter2.AsString(txt_IT.Text)) = 0 Then
            txt_IT.Tag = Nothing
        End If
    End Sub

    Private Sub Btn_Delete_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_Delete.Click
        Dim x As Boolean = DeleteAccount_XBRL()
    End Sub

    ''' <summary>
    ''' Deletes the record Acc_Value_id with no parameter command. On success it refetches, rebuilds
    ''' the tree and parent picker, then resets the form; Lst_IT is not reloaded on this path.
    ''' </summary>
    Private Function DeleteAccount_XBRL() As Boolean
        Dim command As New OleDbCommand
        Dim strDelete As String = ManifestDataHolder.GetString2(269296) & Acc_Value_id.ToString()
        oRemoteServer.InitialiseConn(AppSettings.ReportSubtitle, AppSettings.ReportFileName & AppSettings.InputFile, AppPaths2.GetPath(), ManifestKeyHolder.GetInt(163720))
        ' Uses the same success rule as the other writes; a failure shows a message and leaves the
        ' form as it was.
        If CInt(oRemoteServer.ExecuteNonQueryNew(AppSettings.ReportSubtitle, strDelete, AppSettings.LastMessage, Nothing)) = ManifestKeyHolder.GetInt(163724) Or StringConverter2.AsString(AppSettings.LastMessage) <> "" Then
            Dim res As DialogResult = MessageBox.Show(ManifestDataHolder.GetString2(269385))
        Else
            GetNewBinding()
            LoadTreeview()
            LoadLI("")
            SetDefaultSetting()
        End If
    End Function

    Private Sub txt_Under_Click(ByVal sender As Object, ByVal e As EventArgs) Handles txt_Under.Click

    End Sub
End Class
