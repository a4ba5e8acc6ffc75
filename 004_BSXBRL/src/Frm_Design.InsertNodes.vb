' Handles actions on the tgv_Taxonomy tree that check, hide, show or remove taxonomy roles, and
' formats numeric strings by a rounding choice. Each action handler reads three things from the
' current node: its label from column 2, a definition from a looked-up column, and its ELR from
' the first cell. It passes them to a worker. The worker opens a connection through _remoteServer
' and looks the ELR up in the cached Tbl_Standard_Extended table. If the ELR is found, it runs a
' string-built statement; otherwise it runs a parameterised one. After a write that passes the
' success test, the worker sets a node cell and calls ReloadTaxonomy, which swaps a freshly
' fetched RoleDetails table into _dataSet so the next lookup sees the change.
Imports System.Data.OleDb

Partial Public Class Frm_Design
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Set True only while ConfirmDeleteBranch hands a parent node to UpdateNodeRecord after the
    ''' user answers Yes, and set back to False when that handler ends.
    ''' </summary>
    Dim _isDragging As Boolean
    ''' <summary>
    ''' When True, InsertNodeRecord walks down into node.Nodes after handling a node.
    ''' ConfirmDeleteSelected sets it only for a Yes answer and clears it afterwards, so any other
    ''' call handles a single node.
    ''' </summary>
    Dim _insertChildren As Boolean


#Region "Role Enable and Disable"
    ''' <summary>
    ''' The combo index picks both the top-level tree node to walk and the rule used. Index 1 checks
    ''' every child. Indexes 2 and 0 check only children whose first cell passes IsLevelTwoCode or
    ''' IsLevelOneCode, and collapse and uncheck the rest. Any other index, such as -1 with nothing
    ''' selected, changes nothing. Only direct children are visited here.
    ''' </summary>
    Private Sub ToggleAllNodes(ByVal sender As Object, ByVal e As EventArgs)
        If WebCombo1.SelectedIndex = 1 Then
            For Each node As AdvancedDataGridView.TreeGridNode In tgv_Taxonomy.Nodes(1).Nodes
                Call Check_Role_Value(node, True)
            Next
        ElseIf WebCombo1.SelectedIndex = 2 Then
            For Each node As AdvancedDataGridView.TreeGridNode In tgv_Taxonomy.Nodes(2).Nodes
                ' Val reads leading digits and returns 0 for text that does not start with a
                ' number. So a first cell of "12abc" is tested as 12 and an empty cell as 0.
                If IsLevelTwoCode(CInt(Val(AppHelpers.NodeAccessor.GetCells(node)(0)))) = True Then
                    Call Check_Role_Value(node, True)
                Else
                    ' The node is collapsed before it is unchecked, so a rejected role does not
                    ' stay expanded.
                    Call node.Collapse()
                    Call Check_Role_Value(node, False)
                End If

            Next
        ElseIf WebCombo1.SelectedIndex = 0 Then
            For Each node As AdvancedDataGridView.TreeGridNode In tgv_Taxonomy.Nodes(0).Nodes
                If IsLevelOneCode(CInt(Val(AppHelpers.NodeAccessor.GetCells(node)(0)))) = True Then
                    Call Check_Role_Value(node, True)
                Else
                    Call node.Collapse()
                    Call Check_Role_Value(node, False)
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' BackgroundWorker DoWork handler. LoadTaxonomyTree runs on the UI thread either way. From a
    ''' worker thread BeginInvoke queues it and returns at once, so DoWork can finish before the
    ''' tree has loaded. On the UI thread, Invoke runs it synchronously.
    ''' </summary>
    Private Sub RunAsyncProcess(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs)
        If Me.InvokeRequired Then
            Dim d As New DoProcess(AddressOf LoadTaxonomyTree)
            Me.BeginInvoke(d)
        Else
            Me.Invoke(New DoProcess(AddressOf LoadTaxonomyTree))
        End If
    End Sub

    ''' <summary>
    ''' Yes handles the parent and, through _insertChildren, every descendant. No handles the parent
    ''' only. Cancel or closing the box does nothing. A node without children is handled with no
    ''' prompt.
    ''' </summary>
    Private Sub ConfirmDeleteSelected(sender As Object, e As EventArgs)
        If tgv_Taxonomy.CurrentNode.HasChildren Then
            Dim result As DialogResult = MessageBox.Show("Please check whether the member(s) have child members. Do you want to Delete the parent node alone (still the child member(s) associated with the parent will not get deleted) or Delete the selected parent node and all its child members?", "Delete Member", MessageBoxButtons.YesNoCancel, MessageBoxIcon.Warning)
            If result = Windows.Forms.DialogResult.Yes Then
                _insertChildren = True
                ' The label comes from column 2, the ELR from the first cell, and the definition
                ' from the same looked-up column used for children, whichever column is selected.
                Call InsertNodeRecord(tgv_Taxonomy.CurrentNode, CStr(tgv_Taxonomy.CurrentNode.Cells(2).Value), CStr(tgv_Taxonomy.CurrentNode.Cells(AppHelpers.EnumLookup.GetInt(456140)).Value), CStr(AppHelpers.NodeAccessor.GetCells(tgv_Taxonomy.CurrentNode)(0)))
            ElseIf result = Windows.Forms.DialogResult.No Then
                Call InsertNodeRecord(tgv_Taxonomy.CurrentNode, CStr(tgv_Taxonomy.CurrentNode.Cells(2).Value), CStr(tgv_Taxonomy.CurrentNode.Cells(AppHelpers.EnumLookup.GetInt(456140)).Value), CStr(AppHelpers.NodeAccessor.GetCells(tgv_Taxonomy.CurrentNode)(0)))
            End If
        Else
            Call InsertNodeRecord(tgv_Taxonomy.CurrentNode, CStr(tgv_Taxonomy.CurrentNode.Cells(2).Value), CStr(tgv_Taxonomy.CurrentNode.Cells(AppHelpers.EnumLookup.GetInt(456140)).Value), CStr(AppHelpers.NodeAccessor.GetCells(tgv_Taxonomy.CurrentNode)(0)))
        End If
        ' Cleared in every path that returns normally, so a later direct call to InsertNodeRecord
        ' does not recurse.
        _insertChildren = False
    End Sub

    ''' <summary>
    ''' Uses the column from ManifestKeyHolder.GetInt(456424) for the definition, as
    ''' ConfirmDeleteBranch and OnInsertAfterClick do, rather than the EnumLookup column used by the
    ''' other handlers.
    ''' </summary>
    Private Sub OnAddChildClick(sender As Object, e As EventArgs)
        Call ReplaceNodeRecord(tgv_Taxonomy.CurrentNode, CStr(tgv_Taxonomy.CurrentNode.Cells(2).Value), CStr(tgv_Taxonomy.CurrentNode.Cells(AppHelpers.ManifestKeyHolder.GetInt(456424)).Value), CStr(AppHelpers.NodeAccessor.GetCells(tgv_Taxonomy.CurrentNode)(0)))
    End Sub

    ''' <summary>
    ''' Same three-way prompt as ConfirmDeleteSelected. The difference is that a Yes answer raises
    ''' _isDragging around the UpdateNodeRecord call instead of _insertChildren.
    ''' </summary>
    Private Sub ConfirmDeleteBranch(sender As Object, e As EventArgs)
        If tgv_Taxonomy.CurrentNode.HasChildren Then
            Dim result As DialogResult = MessageBox.Show("Please check whether the member(s) have child members. Do you want to Delete the parent node alone (still the child member(s) associated with the parent will not get deleted) or Delete the selected parent node and all its child members?", "Delete Bulk Member", MessageBoxButtons.YesNoCancel, MessageBoxIcon.Warning)
            If result = Windows.Forms.DialogResult.Yes Then
                _isDragging = True
                Call UpdateNodeRecord(tgv_Taxonomy.CurrentNode, CStr(tgv_Taxonomy.CurrentNode.Cells(2).Value), CStr(tgv_Taxonomy.CurrentNode.Cells(AppHelpers.ManifestKeyHolder.GetInt(456424)).Value), CStr(AppHelpers.NodeAccessor.GetCells(tgv_Taxonomy.CurrentNode)(0)))
            ElseIf result = Windows.Forms.DialogResult.No Then
                Call UpdateNodeRecord(tgv_Taxonomy.CurrentNode, CStr(tgv_Taxonomy.CurrentNode.Cells(2).Value), CStr(tgv_Taxonomy.CurrentNode.Cells(AppHelpers.ManifestKeyHolder.GetInt(456424)).Value), CStr(AppHelpers.NodeAccessor.GetCells(tgv_Taxonomy.CurrentNode)(0)))
            End If
        Else
            Call UpdateNodeRecord(tgv_Taxonomy.CurrentNode, CStr(tgv_Taxonomy.CurrentNode.Cells(2).Value), CStr(tgv_Taxonomy.CurrentNode.Cells(AppHelpers.ManifestKeyHolder.GetInt(456424)).Value), CStr(AppHelpers.NodeAccessor.GetCells(tgv_Taxonomy.CurrentNode)(0)))
        End If
        _isDragging = False
    End Sub

    Private Sub OnInsertAfterClick(sender As Object, e As EventArgs)
        Call RemoveNodeRecord(tgv_Taxonomy.CurrentNode, CStr(tgv_Taxonomy.CurrentNode.Cells(2).Value), CStr(tgv_Taxonomy.CurrentNode.Cells(AppHelpers.ManifestKeyHolder.GetInt(456424)).Value), CStr(AppHelpers.NodeAccessor.GetCells(tgv_Taxonomy.CurrentNode)(0)))
    End Sub

    Private Sub OnSaveClick(sender As Object, e As EventArgs)
        ' InsertNode catches its own exceptions and then returns False, so the cell below is
        ' set only when no exception was reported.
        If InsertNode(tgv_Taxonomy.CurrentNode, CStr(tgv_Taxonomy.CurrentNode.Cells(2).Value), CStr(tgv_Taxonomy.CurrentNode.Cells(AppHelpers.EnumLookup.GetInt(456140)).Value), CStr(AppHelpers.NodeAccessor.GetCells(tgv_Taxonomy.CurrentNode)(0))) Then
            tgv_Taxonomy.CurrentNode.Cells(AppHelpers.EnumLookup.GetInt(455812)).Value = AppHelpers.ManifestDataHolder.GetString2(554536)
        End If
    End Sub

    Private Sub OnSaveAsClick(sender As Object, e As EventArgs)
        ' Set only when AddNode returns True, that is, reported no exception.
        If AddNode(tgv_Taxonomy.CurrentNode, CStr(tgv_Taxonomy.CurrentNode.Cells(2).Value), CStr(tgv_Taxonomy.CurrentNode.Cells(AppHelpers.EnumLookup.GetInt(456140)).Value), CStr(AppHelpers.NodeAccessor.GetCells(tgv_Taxonomy.CurrentNode)(0))) Then
            tgv_Taxonomy.CurrentNode.Cells(AppHelpers.EnumLookup.GetInt(455832)).Value = ""
        End If
    End Sub


#End Region

#Region "Role Disable"
    ''' <summary>
    ''' A Select on the cached table decides the path. If the ELR is already a row name, a
    ''' string-built command is run with the ELR appended. If not, a parameterised command is run
    ''' with TagRef, label, definition and a fixed fourth value. Success sets one node cell and
    ''' reloads the cache. Failure shows a message, and an exception shows a stored message. Neither
    ''' failure ends the method early.
    ''' </summary>
    Private Sub InsertNodeRecord(ByVal node As AdvancedDataGridView.TreeGridNode, ByVal RoleLabel As String, ByVal RoleDefinition As String, ByVal ELR As String)
        Dim dr() As DataRow
        Try
            _remoteServer.InitialiseConn(AppHelpers.AppSettings.Connection, AppHelpers.AppSettings.ConnectionString & AppHelpers.AppSettings.SourcePath, Application.StartupPath, AppHelpers.EnumLookup.GetInt(456036))
            ' Single quotes in the ELR are doubled so the filter literal stays closed. For
            ' example, a'b becomes 'a''b'. Without this, an apostrophe would raise a filter syntax
            ' exception and the catch below would take over.
            dr = _dataSet.Tables(WebAppFilesCS.GlobalStringVariable.Tbl_Standard_Extended).Select(WebAppFilesCS.GlobalStringVariable.Name & WebAppFilesCS.GlobalStringVariable.Equal_Operator & "'" & Replace(ELR, "'", "''") & "'")
            If (dr.Length > 0) Then

                ' VB Or evaluates both sides. The call counts as successful when the affected
                ' count is 0 or more, so an update that matches no rows still counts. It also
                ' counts as successful when ConnectionStatus is empty, even if the count is -1.
                If CInt(_remoteServer.ExecuteNonQueryNew(AppHelpers.AppSettings.Connection, AppHelpers.ManifestDataHolder.GetString2(556149) & Replace(ELR, "'", "''") & "'", AppHelpers.AppSettings.ConnectionStatus, Nothing)) > -1 Or CStr(AppHelpers.AppSettings.ConnectionStatus) = "" Then
                    AppHelpers.NodeAccessor.GetCells(node)(AppHelpers.EnumLookup.GetInt(456064)) = AppHelpers.EnumLookup.GetInt(456072)
                    ReloadTaxonomy()
                Else
                    MsgBox("Error deleting the role in Taxonomy: ")

                End If
            Else

                ' The parameters are added in a fixed order: TagRef, label, definition, flag. Keep
                ' any edit to the command text in step with this order.
                Dim Command As OleDbCommand = New OleDbCommand()
                Command.CommandText = AppHelpers.ManifestDataHolder.GetString2(556262)
                Dim TagRef As OleDbParameter = Command.Parameters.AddWithValue(WebAppFilesCS.GlobalStringVariable.TagRef, ELR)
                Dim RoleLabels As OleDbParameter = Command.Parameters.AddWithValue(WebAppFilesCS.GlobalStringVariable.RoleLabel, RoleLabel)
                Dim RoleDefinitions As OleDbParameter = Command.Parameters.AddWithValue(WebAppFilesCS.GlobalStringVariable.RoleDefinitions, RoleDefinition)
                Dim IsRole As OleDbParameter = Command.Parameters.AddWithValue(AppHelpers.ManifestDataHolder.GetString2(467101), AppHelpers.EnumLookup.GetInt(456088))
                If CInt(_remoteServer.ExecuteNonQueryNew(AppHelpers.AppSettings.Connection, Command.CommandText, AppHelpers.AppSettings.ConnectionStatus, ExecuteNonQueryNewParam(Command))) > -1 Or CStr(AppHelpers.AppSettings.ConnectionStatus) = "" Then
                    AppHelpers.NodeAccessor.GetCells(node)(AppHelpers.EnumLookup.GetInt(456112)) = AppHelpers.EnumLookup.GetInt(456120)
                    ReloadTaxonomy()
                Else
                    MsgBox("Error deleting the role in Taxonomy")
                End If
            End If
        Catch ex As Exception
            Dim x As System.Windows.Forms.DialogResult = MessageBox.Show(AppHelpers.ManifestDataHolder.GetString2(555997))
        End Try
        ' Runs after success, failure and caught exceptions alike, so the row is reformatted
        ' whatever the database outcome.
        FormatNodeCells(node)
        If _insertChildren Then
            ' _insertChildren stays True through the recursion, so grandchildren and deeper levels
            ' are handled too, parent first.
            For Each childNode As AdvancedDataGridView.TreeGridNode In node.Nodes
                ' For a child, the label comes from column EnumLookup.GetInt(456136), not from
                ' column 2 as for the node the user selected.
                Call InsertNodeRecord(childNode, CStr(childNode.Cells(AppHelpers.EnumLookup.GetInt(456136)).Value), CStr(childNode.Cells(AppHelpers.EnumLookup.GetInt(456140)).Value), CStr(AppHelpers.NodeAccessor.GetCells(childNode)(0)))
            Next
        End If
    End Sub

    ''' <summary>
    ''' The table is fetched before the old one is removed, so a failed fetch leaves the existing
    ''' cached table in place and only shows a message. The Select calls in this file read whatever
    ''' table this leaves under Tbl_Standard_Extended.
    ''' </summary>
    Private Sub ReloadTaxonomy()
        Try
            Dim tblOper As DataTable = New DataTable()
            _remoteServer.GetDataTable(AppHelpers.AppSettings.Connection, "select * from RoleDetails", AppHelpers.AppSettings.ConnectionStatus, tblOper, WebAppFilesCS.GlobalStringVariable.Tbl_Standard_Extended)
            _dataSet.Tables.Remove(WebAppFilesCS.GlobalStringVariable.Tbl_Standard_Extended)
            _dataSet.Tables.Add(tblOper)
            ' Marks every row of every table in _dataSet as unchanged, including tables this
            ' method did not touch.
            _dataSet.AcceptChanges()
        Catch ex As Exception
            MsgBox("Error reloading the role details: " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Follows the same two paths as InsertNodeRecord but with literal SQL. It has no recursion and
    ''' no FormatNodeCells call. The Boolean return lets OnSaveClick update the row.
    ''' </summary>
    Private Function InsertNode(ByVal node As AdvancedDataGridView.TreeGridNode, ByVal RoleLabel As String, ByVal RoleDefinition As String, ByVal ELR As String) As Boolean
        Try

            _remoteServer.InitialiseConn(AppHelpers.AppSettings.Connection, AppHelpers.AppSettings.ConnectionString & AppHelpers.AppSettings.SourcePath, Application.StartupPath, AppHelpers.EnumLookup.GetInt(455836))
            Dim dr() As DataRow = _dataSet.Tables(WebAppFilesCS.GlobalStringVariable.Tbl_Standard_Extended).Select(WebAppFilesCS.GlobalStringVariable.Name & WebAppFilesCS.GlobalStringVariable.Equal_Operator & "'" & Replace(ELR, "'", "''") & "'")
            If (dr.Length > 0) Then

                ' Sets Hidden to '1' on the roleTypeInfo rows for this ELR. AddNode runs the same
                ' statement with '0', so the two methods reverse each other on this path.
                If CInt(_remoteServer.ExecuteNonQueryNew(AppHelpers.AppSettings.Connection, "update TagValues set Hidden='1' where RoleType='roleTypeInfo' and ELR='" & Replace(ELR, "'", "''") & "'", AppHelpers.AppSettings.ConnectionStatus, Nothing)) > -1 Or CStr(AppHelpers.AppSettings.ConnectionStatus) = "" Then
                    AppHelpers.NodeAccessor.GetCells(node)(AppHelpers.EnumLookup.GetInt(455864)) = AppHelpers.EnumLookup.GetInt(455872)
                    ReloadTaxonomy()
                Else
                    MsgBox("Error deleting the role in Taxonomy: ")
                End If
            Else

                Dim Command As OleDbCommand = New OleDbCommand()
                ' Every condition must match the row exactly. A label or definition that differs
                ' from the stored one deletes nothing, yet the count of 0 still passes the success
                ' test.
                Command.CommandText = "delete from RoleDetails where TagRef=@TagRef and RoleLabel=@RoleLabel and RoleDefinition=@RoleDefinition and IsRole=@IsRole"
                Dim TagRef As OleDbParameter = Command.Parameters.AddWithValue(WebAppFilesCS.GlobalStringVariable.TagRef, ELR)
                Dim RoleLabels As OleDbParameter = Command.Parameters.AddWithValue(WebAppFilesCS.GlobalStringVariable.RoleLabel, RoleLabel)
                Dim RoleDefinitions As OleDbParameter = Command.Parameters.AddWithValue(WebAppFilesCS.GlobalStringVariable.RoleDefinitions, RoleDefinition)
                Dim IsRole As OleDbParameter = Command.Parameters.AddWithValue(WebAppFilesCS.GlobalStringVariable.IsRole, AppHelpers.EnumLookup.GetInt(455888))
                If CInt(_remoteServer.ExecuteNonQueryNew(AppHelpers.AppSettings.Connection, Command.CommandText, AppHelpers.AppSettings.ConnectionStatus, ExecuteNonQueryNewParam(Command))) > -1 Or CStr(AppHelpers.AppSettings.ConnectionStatus) = "" Then
                    AppHelpers.NodeAccessor.GetCells(node)(AppHelpers.EnumLookup.GetInt(455912)) = AppHelpers.EnumLookup.GetInt(455920)
                    ReloadTaxonomy()
                Else
                    MsgBox("Error deleting the role in Taxonomy")
                End If
            End If
        Catch ex As Exception
            Dim x As System.Windows.Forms.DialogResult = MessageBox.Show(AppHelpers.ManifestDataHolder.GetString2(555997))
            ' False comes only from an exception. A failed execution that only shows the MsgBox
            ' still reaches the final Return True.
            Return False
        End Try
        Return True
    End Function

#End Region

#Region "Role Enable"
    ''' <summary>
    ''' Mirror of InsertNode. The only changes are Hidden='0' on the update path and different
    ''' EnumLookup keys for the connection, flag and cell values. Like InsertNode, it returns False
    ''' only when an exception is caught.
    ''' </summary>
    Private Function AddNode(ByVal node As AdvancedDataGridView.TreeGridNode, ByVal RoleLabel As String, ByVal RoleDefinition As String, ByVal ELR As String) As Boolean
        Try

            _remoteServer.InitialiseConn(AppHelpers.AppSettings.Connection, AppHelpers.AppSettings.ConnectionString & AppHelpers.AppSettings.SourcePath, Application.StartupPath, AppHelpers.EnumLookup.GetInt(455936))
            Dim dr() As DataRow = _dataSet.Tables(WebAppFilesCS.GlobalStringVariable.Tbl_Standard_Extended).Select(WebAppFilesCS.GlobalStringVariable.Name & WebAppFilesCS.GlobalStringVariable.Equal_Operator & "'" & Replace(ELR, "'", "''") & "'")
            If (dr.Length > 0) Then

                If CInt(_remoteServer.ExecuteNonQueryNew(AppHelpers.AppSettings.Connection, "update TagValues set Hidden='0' where RoleType='roleTypeInfo' and ELR='" & Replace(ELR, "'", "''") & "'", AppHelpers.AppSettings.ConnectionStatus, Nothing)) > -1 Or CStr(AppHelpers.AppSettings.ConnectionStatus) = "" Then
                    AppHelpers.NodeAccessor.GetCells(node)(AppHelpers.EnumLookup.GetInt(455964)) = AppHelpers.EnumLookup.GetInt(455972)
                    ReloadTaxonomy()
                Else
                    MsgBox("Error deleting the role in Taxonomy: ")
                End If
            Else

                Dim Command As OleDbCommand = New OleDbCommand()
                Command.CommandText = "delete from RoleDetails where TagRef=@TagRef and RoleLabel=@RoleLabel and RoleDefinition=@RoleDefinition and IsRole=@IsRole"
                Dim TagRef As OleDbParameter = Command.Parameters.AddWithValue(WebAppFilesCS.GlobalStringVariable.TagRef, ELR)
                Dim RoleLabels As OleDbParameter = Command.Parameters.AddWithValue(WebAppFilesCS.GlobalStringVariable.RoleLabel, RoleLabel)
                Dim RoleDefinitions As OleDbParameter = Command.Parameters.AddWithValue(WebAppFilesCS.GlobalStringVariable.RoleDefinitions, RoleDefinition)
                Dim IsRole As OleDbParameter = Command.Parameters.AddWithValue(WebAppFilesCS.GlobalStringVariable.IsRole, AppHelpers.EnumLookup.GetInt(455988))
                If CInt(_remoteServer.ExecuteNonQueryNew(AppHelpers.AppSettings.Connection, Command.CommandText, AppHelpers.AppSettings.ConnectionStatus, ExecuteNonQueryNewParam(Command))) > -1 Or CStr(AppHelpers.AppSettings.ConnectionStatus) = "" Then
                    AppHelpers.NodeAccessor.GetCells(node)(AppHelpers.EnumLookup.GetInt(456012)) = AppHelpers.EnumLookup.GetInt(456020)
                    ReloadTaxonomy()
                Else
                    MsgBox("Error deleting the role in Taxonomy")
                End If
            End If
        Catch ex As Exception
            Dim x As System.Windows.Forms.DialogResult = MessageBox.Show(AppHelpers.ManifestDataHolder.GetString2(555997))
            Return False
        End Try
        Return True
    End Function

#End Region

#Region "Role Multiplation"
    ''' <summary>
    ''' Key 0 rounds the string as it is. Any other key first scales Value by a constant and, after
    ''' rounding, divides by another constant and uses a second format string. In both cases the
    ''' whole part is separated from the fraction at the last Decimal_Value, and a threshold on the
    ''' fraction decides whether a constant is added or subtracted. CDbl throws on empty or
    ''' non-numeric text, and nothing here catches it.
    ''' </summary>
    Private Function FormatRoundedValue(ByVal Value As String, ByVal Key As Integer) As String
        Dim H_Value As String
        Dim Multi_RoundValue As Double
        Dim Mul_Value As String

        If Key = 0 Then
            If Value.Contains(WebAppFilesCS.GlobalStringVariable.Decimal_Value) Then
                If CDbl(Value) >= AppHelpers.EnumLookup.GetConstant(456156) Then
                    ' Substring from the last separator keeps the separator and the digits after
                    ' it. When Decimal_Value sits at index 2 of "12.7", the slice is ".7", which
                    ' CDbl reads as 0.7 under a culture using that separator.
                    If CDbl(Value.Substring(Value.LastIndexOf(WebAppFilesCS.GlobalStringVariable.Decimal_Value))) >= AppHelpers.EnumLookup.GetConstant(456164) Then
                        ' The second Substring argument is a length equal to the separator's
                        ' position. From a start of 0, this yields the digits before the
                        ' separator, such as "12" from "12.7".
                        Multi_RoundValue = CDbl(Value.Substring(AppHelpers.EnumLookup.GetInt(456172), Value.LastIndexOf(WebAppFilesCS.GlobalStringVariable.Decimal_Value))) + AppHelpers.EnumLookup.GetConstant(456176)
                        H_Value = Multi_RoundValue.ToString(AppHelpers.ManifestDataHolder.GetString2(219442))
                    Else
                        Multi_RoundValue = CDbl(Value.Substring(AppHelpers.EnumLookup.GetInt(456184), Value.LastIndexOf(WebAppFilesCS.GlobalStringVariable.Decimal_Value)))
                        H_Value = Multi_RoundValue.ToString(AppHelpers.ManifestDataHolder.GetString2(219442))
                    End If
                Else
                    ' Reached when the whole value is below the threshold above. Here a constant
                    ' is subtracted instead of added when the fraction reaches its own threshold.
                    If CDbl(Value.Substring(Value.LastIndexOf(WebAppFilesCS.GlobalStringVariable.Decimal_Value))) >= AppHelpers.EnumLookup.GetConstant(456188) Then
                        Multi_RoundValue = CDbl(Value.Substring(AppHelpers.EnumLookup.GetInt(456196), Value.LastIndexOf(WebAppFilesCS.GlobalStringVariable.Decimal_Value))) - AppHelpers.EnumLookup.GetConstant(456200)
                        H_Value = Multi_RoundValue.ToString(AppHelpers.ManifestDataHolder.GetString2(219442))
                    Else
                        Multi_RoundValue = CDbl(Value.Substring(AppHelpers.EnumLookup.GetInt(456208), Value.LastIndexOf(WebAppFilesCS.GlobalStringVariable.Decimal_Value)))
                        H_Value = Multi_RoundValue.ToString(AppHelpers.ManifestDataHolder.GetString2(219442))
                    End If
                End If
            Else
                ' A value with no separator needs no rounding and is only parsed and formatted.
                Multi_RoundValue = CDbl(Value)
                H_Value = Multi_RoundValue.ToString(AppHelpers.ManifestDataHolder.GetString2(219442))
            End If
        Else
            ' CStr and CDbl follow the current culture. The separator searched for below must
            ' therefore match the one CStr writes into the scaled string.
            Value = CStr(CDbl(Value) * AppHelpers.EnumLookup.GetConstant(456212))
            If Value.Contains(WebAppFilesCS.GlobalStringVariable.Decimal_Value) Then
                If CDbl(Value) >= AppHelpers.EnumLookup.GetConstant(456220) Then
                    If CDbl(Value.Substring(Value.LastIndexOf(WebAppFilesCS.GlobalStringVariable.Decimal_Value))) >= AppHelpers.EnumLookup.GetConstant(456228) Then
                        ' The same add-or-keep rule as the Key 0 branch, applied to the scaled
                        ' value. The result is then divided back by a constant before formatting.
                        Multi_RoundValue = (CDbl(Value.Substring(AppHelpers.EnumLookup.GetInt(456236), Value.LastIndexOf(WebAppFilesCS.GlobalStringVariable.Decimal_Value))) + AppHelpers.EnumLookup.GetConstant(456240)) / AppHelpers.EnumLookup.GetConstant(456248)
                        H_Value = Multi_RoundValue.ToString(AppHelpers.ManifestDataHolder.GetString2(219481))
                    Else
                        Multi_RoundValue = CDbl(Value.Substring(AppHelpers.EnumLookup.GetInt(456256), Value.LastIndexOf(WebAppFilesCS.GlobalStringVariable.Decimal_Value))) / AppHelpers.EnumLookup.GetConstant(456260)
                        H_Value = Multi_RoundValue.ToString(AppHelpers.ManifestDataHolder.GetString2(219481))
                    End If
                Else
                    If CDbl(Value.Substring(Value.LastIndexOf(WebAppFilesCS.GlobalStringVariable.Decimal_Value))) >= AppHelpers.EnumLookup.GetConstant(456268) Then
                        Multi_RoundValue = (CDbl(Value.Substring(AppHelpers.EnumLookup.GetInt(456276), Value.LastIndexOf(WebAppFilesCS.GlobalStringVariable.Decimal_Value))) - AppHelpers.EnumLookup.GetConstant(456280)) / AppHelpers.EnumLookup.GetConstant(456288)
                        H_Value = Multi_RoundValue.ToString(AppHelpers.ManifestDataHolder.GetString2(219481))
                    Else
                        Multi_RoundValue = CDbl(Value.Substring(AppHelpers.EnumLookup.GetInt(456296), Value.LastIndexOf(WebAppFilesCS.GlobalStringVariable.Decimal_Value))) / AppHelpers.EnumLookup.GetConstant(456300)
                        H_Value = Multi_RoundValue.ToString(AppHelpers.ManifestDataHolder.GetString2(219481))
                    End If
                End If
            Else
                ' Mul_Value is computed from one divisor, but only the result of the second
                ' divisor becomes H_Value.
                Multi_RoundValue = CDbl(Value) / AppHelpers.EnumLookup.GetConstant(456308)
                Mul_Value = Multi_RoundValue.ToString(AppHelpers.ManifestDataHolder.GetString2(219481))
                Multi_RoundValue = CDbl(Value) / AppHelpers.EnumLookup.GetConstant(456316)
                H_Value = Multi_RoundValue.ToString(AppHelpers.ManifestDataHolder.GetString2(219481))
            End If
        End If
        ' H_Value is assigned on every branch above, so the returned string always comes from one
        ' of the two format strings.
        FormatRoundedValue = H_Value
    End Function

    ''' <summary>
    ''' Uses the rounding combo's index as the key. Index 0 takes the plain branch. Every other
    ''' index, including -1 when nothing is selected, takes the scaled branch.
    ''' </summary>
    Private Function FormatDefaultValue(ByVal Value As String) As String
        Return FormatRoundedValue(Value, CInt(cmb_Roundingoff.SelectedIndex))
    End Function

#End Region


End Class
