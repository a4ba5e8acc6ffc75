#Region "Imports"
Imports System.ComponentModel
Imports System.Reflection
Imports System.IO
Imports System.Data.OleDb
Imports System.Drawing.Printing
Imports WebControl
Imports unvell.ReoGrid
Imports RemoteClass
Imports WebControlCS
Imports BSXBRL.XBRLVer2_0
Imports WebControlCS.ComboBoxCS
Imports System.Data.SqlClient
Imports AdvancedDataGridView
Imports App

#End Region
Partial Public Class Frm_Design
    Inherits System.Windows.Forms.Form

#Region "Members"
    ''' <summary>
    ''' Nodes that SelectNodeByPath matched and was asked to record (addToList); each match is
    ''' appended in the order it happens, and nothing in these methods removes entries.
    ''' </summary>
    Private _secondItemList As ArrayList
#End Region

    ''' <summary>
    ''' Saves a node's two values under nodeKey, then restyles the node and, while a drag is in
    ''' progress, repeats the save for every descendant. If a _dataSet table already has a row
    ''' matching nodeKey, a statement built around the key is sent as text; otherwise a
    ''' parameterized command carries the key, both values and a fixed fourth value. Unlike
    ''' ReplaceNodeRecord and RemoveNodeRecord, it makes no InitialiseConn call, so it runs on
    ''' whatever connection _remoteServer already has.
    ''' </summary>
    Private Sub UpdateNodeRecord(ByVal node As TreeGridNode, ByVal firstValue As String, ByVal secondValue As String, ByVal nodeKey As String)
        Try
            ' The local lookup only picks the branch: it reads _dataSet as last loaded and does
            ' not ask the server, so a row stored on the server since the last reload still takes
            ' the parameterized path.
            If RowSelector2.[Select](TableLookup.GetTable(DataSetAccessor.GetTables(_dataSet), ManifestDataHolder.GetString2(464573)), FilterBuilder3.BuildFilter(ManifestDataHolder.GetString2(218078), SessionState.ToStr(nodeKey), ManifestDataHolder.GetString2(12688))).Length > ManifestKeyHolder.GetInt(456324) Then
                ' Success is either a result count above a threshold or a LastMessage test that
                ' yields the expected value. VB's Or evaluates both sides, so LastMessage is
                ' compared even when the count already succeeded. LastMessage is passed in and
                ' then read back, so its content after the call decides the second test.
                If IntConverter.ToInteger(_remoteServer.ExecuteNonQueryNew(AppSettings.ReportSubtitle, FilterBuilder3.BuildFilter(ManifestDataHolder.GetString2(556518), SessionState.ToStr(nodeKey), ManifestDataHolder.GetString2(12688)),
                                                     AppSettings.LastMessage, Nothing)) > ManifestKeyHolder.GetInt(456328) Or App.StringComparer.CompareString(StringConverter2.AsString(AppSettings.LastMessage), "", ManifestKeyHolder.GetInt(456332) <> 0) = ManifestKeyHolder.GetInt(456336) Then
                    ' On success, a late-bound index write sets one cell of the node to a fixed
                    ' value, with the two-entry argument array carrying the index and the value.
                    ' The tree is then reloaded, so the grid shows the stored record.
                    Dim cells As Object = NodeAccessor.GetCells(node)
                    Dim cellArgs As Object() = New Object(ManifestKeyHolder.GetInt(456340) - 1) {}
                    cellArgs(ManifestKeyHolder.GetInt(456344)) = ManifestKeyHolder.GetInt(456348)
                    cellArgs(ManifestKeyHolder.GetInt(456352)) = ManifestKeyHolder.GetInt(456356)
                    LateIndexSetter.InvokeSet(cells, cellArgs, Nothing, ManifestKeyHolder.GetInt(456360) <> 0, ManifestKeyHolder.GetInt(456364) <> 0)
                    ReloadTaxonomy()
                Else
                    ' A failed save leaves the node's cells untouched and only shows a message;
                    ' the tree is not reloaded.
                    Dim result As MsgBoxResult = MessageBoxHelper.ShowMessage(ManifestDataHolder.GetString2(555706), CType(ManifestKeyHolder.GetInt(456368), MsgBoxStyle), Nothing)
                End If
            Else
                ' The command object only carries text and parameters, which are read back and
                ' serialized for ExecuteNonQueryNew; it is not run on a local connection.
                ' Parameters are added as key, first, second, fixed value, and that order matters
                ' because OleDb binds placeholders by position.
                Dim command As OleDbCommand
                command = CommandFactory.Create()
                CommandTextSetter.SetText(command, ManifestDataHolder.GetString2(556262))
                Dim keyParameter As OleDbParameter
                keyParameter = ParameterValueAdder.AddParameter(CommandAccessor.GetParameters(command), ManifestDataHolder.GetString2(464762), nodeKey)
                Dim firstParameter As OleDbParameter
                firstParameter = ParameterValueAdder.AddParameter(CommandAccessor.GetParameters(command), ManifestDataHolder.GetString2(37901), firstValue)
                Dim secondParameter As OleDbParameter
                secondParameter = ParameterValueAdder.AddParameter(CommandAccessor.GetParameters(command), ManifestDataHolder.GetString2(394527), secondValue)
                Dim levelParameter As OleDbParameter
                levelParameter = ParameterValueAdder.AddParameter(CommandAccessor.GetParameters(command), ManifestDataHolder.GetString2(467101), CObj(ManifestKeyHolder.GetInt(456372)))
                If IntConverter.ToInteger(_remoteServer.ExecuteNonQueryNew(AppSettings.ReportSubtitle, CommandTextReader.GetCommandText(command), AppSettings.LastMessage, SessionState.SerializeParameters(command))) > ManifestKeyHolder.GetInt(456376) Or App.StringComparer.CompareString(StringConverter2.AsString(AppSettings.LastMessage), "", ManifestKeyHolder.GetInt(456380) <> 0) = ManifestKeyHolder.GetInt(456384) Then
                    Dim cells As Object = NodeAccessor.GetCells(node)
                    Dim cellArgs As Object() = New Object(ManifestKeyHolder.GetInt(456388) - 1) {}
                    cellArgs(ManifestKeyHolder.GetInt(456392)) = ManifestKeyHolder.GetInt(456396)
                    cellArgs(ManifestKeyHolder.GetInt(456400)) = ManifestKeyHolder.GetInt(456404)
                    LateIndexSetter.InvokeSet(cells, cellArgs, Nothing, ManifestKeyHolder.GetInt(456408) <> 0, ManifestKeyHolder.GetInt(456412) <> 0)
                    ReloadTaxonomy()
                Else
                    Dim result As MsgBoxResult = MessageBoxHelper.ShowMessage(ManifestDataHolder.GetString2(378619), CType(ManifestKeyHolder.GetInt(456416), MsgBoxStyle), Nothing)
                End If
            End If
        Catch ex As Exception
            ' Any exception, whether from the server call or from the late-bound cell write, ends
            ' in the same fixed message, and ex itself is not shown.
            Dim result As DialogResult
            result = MessageDisplayer.Display(ManifestDataHolder.GetString2(555997))
        End Try
        ' This runs whatever happened in the Try, so the node is restyled even after a failed or
        ' thrown save.
        FormatNodeCells(node)
        ' Children are saved only while _isDragging is set. Each child call recurses into its own
        ' children under the same flag, so a moved subtree is written depth-first, parent before
        ' children. A save error on one child is caught inside that child's call, so the loop goes
        ' on to the next sibling.
        If _isDragging Then
            For Each childNode As TreeGridNode In node.Nodes
                ' A child's two values and its key are read from its own cells and cleaned, so
                ' children are saved from what the grid shows, not from the values passed for the
                ' parent.
                Dim childFirst As String = SessionState.Clean(CellValueReader.GetCellValue(CellCollectionAccessor.GetCell(childNode.Cells, ManifestKeyHolder.GetInt(456420))))
                Dim childSecond As String = SessionState.Clean(CellValueReader.GetCellValue(CellCollectionAccessor.GetCell(childNode.Cells, ManifestKeyHolder.GetInt(456424))))
                Dim childCells As Object = NodeAccessor.GetCells(childNode)
                Dim keyArgs As Object() = New Object(ManifestKeyHolder.GetInt(456428) - 1) {}
                keyArgs(ManifestKeyHolder.GetInt(456432)) = ManifestKeyHolder.GetInt(456436)
                UpdateNodeRecord(childNode, childFirst, childSecond, SessionState.Clean(App.LateIndexReader.InvokeGet(childCells, keyArgs, Nothing)))
            Next
        End If
    End Sub

    ''' <summary>
    ''' Performs the same two-branch save as UpdateNodeRecord, but with its own statement for an
    ''' existing row and a different named fourth parameter. It first calls InitialiseConn with the
    ''' report file and input file joined by FilterBuilder, and it does not visit child nodes.
    ''' </summary>
    Private Sub ReplaceNodeRecord(ByVal node As TreeGridNode, ByVal firstValue As String, ByVal secondValue As String, ByVal nodeKey As String)
        Try
            ' The connection call comes before the local lookup, so it has already been made even
            ' when the save later fails.
            _remoteServer.InitialiseConn(AppSettings.ReportSubtitle, FilterBuilder.BuildFilter(AppSettings.ReportFileName, AppSettings.InputFile), AppPaths2.GetConnectionKey(), ManifestKeyHolder.GetInt(456440))
            If RowSelector2.[Select](TableLookup.GetTable(DataSetAccessor.GetTables(_dataSet), ManifestDataHolder.GetString2(464573)), FilterBuilder3.BuildFilter(ManifestDataHolder.GetString2(218078), SessionState.ToStr(nodeKey), ManifestDataHolder.GetString2(12688))).Length > ManifestKeyHolder.GetInt(456444) Then
                If IntConverter.ToInteger(_remoteServer.ExecuteNonQueryNew(AppSettings.ReportSubtitle, FilterBuilder3.BuildFilter(ManifestDataHolder.GetString2(556631), SessionState.ToStr(nodeKey), ManifestDataHolder.GetString2(12688)),
                                             AppSettings.LastMessage, Nothing)) > ManifestKeyHolder.GetInt(456448) Or App.StringComparer.CompareString(StringConverter2.AsString(AppSettings.LastMessage), "", ManifestKeyHolder.GetInt(456452) <> 0) = ManifestKeyHolder.GetInt(456456) Then
                    Dim cells As Object = NodeAccessor.GetCells(node)
                    Dim cellArgs As Object() = New Object(ManifestKeyHolder.GetInt(456460) - 1) {}
                    cellArgs(ManifestKeyHolder.GetInt(456464)) = ManifestKeyHolder.GetInt(456468)
                    cellArgs(ManifestKeyHolder.GetInt(456472)) = ManifestKeyHolder.GetInt(456476)
                    LateIndexSetter.InvokeSet(cells, cellArgs, Nothing, ManifestKeyHolder.GetInt(456480) <> 0, ManifestKeyHolder.GetInt(456484) <> 0)
                    ReloadTaxonomy()
                Else
                    Dim result As MsgBoxResult = MessageBoxHelper.ShowMessage(ManifestDataHolder.GetString2(555706), CType(ManifestKeyHolder.GetInt(456488), MsgBoxStyle), Nothing)
                End If
            Else
                ' The command text and the four parameters built here are the same ones
                ' RemoveNodeRecord builds for a key with no row, so a change to this branch needs
                ' the same change there.
                Dim command As OleDbCommand
                command = CommandFactory.Create()
                CommandTextSetter.SetText(command, ManifestDataHolder.GetString2(556744))
                Dim keyParameter As OleDbParameter
                keyParameter = ParameterValueAdder.AddParameter(CommandAccessor.GetParameters(command), ManifestDataHolder.GetString2(464762), nodeKey)
                Dim firstParameter As OleDbParameter
                firstParameter = ParameterValueAdder.AddParameter(CommandAccessor.GetParameters(command), ManifestDataHolder.GetString2(37901), firstValue)
                Dim secondParameter As OleDbParameter
                secondParameter = ParameterValueAdder.AddParameter(CommandAccessor.GetParameters(command), ManifestDataHolder.GetString2(394527), secondValue)
                Dim orderParameter As OleDbParameter
                orderParameter = ParameterValueAdder.AddParameter(CommandAccessor.GetParameters(command), ManifestDataHolder.GetString2(467118), CObj(ManifestKeyHolder.GetInt(456492)))
                If IntConverter.ToInteger(_remoteServer.ExecuteNonQueryNew(AppSettings.ReportSubtitle, CommandTextReader.GetCommandText(command), AppSettings.LastMessage, SessionState.SerializeParameters(command))) > ManifestKeyHolder.GetInt(456496) Or App.StringComparer.CompareString(StringConverter2.AsString(AppSettings.LastMessage), "", ManifestKeyHolder.GetInt(456500) <> 0) = ManifestKeyHolder.GetInt(456504) Then
                    Dim cells As Object = NodeAccessor.GetCells(node)
                    Dim cellArgs As Object() = New Object(ManifestKeyHolder.GetInt(456508) - 1) {}
                    cellArgs(ManifestKeyHolder.GetInt(456512)) = ManifestKeyHolder.GetInt(456516)
                    cellArgs(ManifestKeyHolder.GetInt(456520)) = ManifestKeyHolder.GetInt(456524)
                    LateIndexSetter.InvokeSet(cells, cellArgs, Nothing, ManifestKeyHolder.GetInt(456528) <> 0, ManifestKeyHolder.GetInt(456532) <> 0)
                    ReloadTaxonomy()
                Else
                    Dim result As MsgBoxResult = MessageBoxHelper.ShowMessage(ManifestDataHolder.GetString2(378619), CType(ManifestKeyHolder.GetInt(456536), MsgBoxStyle), Nothing)
                End If
            End If
        Catch ex As Exception
            Dim result As DialogResult
            result = MessageDisplayer.Display(ManifestDataHolder.GetString2(555997))
        End Try
        FormatNodeCells(node)
    End Sub

    ''' <summary>
    ''' Differs from ReplaceNodeRecord only in the statement sent when the key already has a row;
    ''' when it has none, the command built matches ReplaceNodeRecord's. The node is restyled
    ''' afterwards whether or not anything was saved.
    ''' </summary>
    Private Sub RemoveNodeRecord(ByVal node As TreeGridNode, ByVal firstValue As String, ByVal secondValue As String, ByVal nodeKey As String)
        Try
            _remoteServer.InitialiseConn(AppSettings.ReportSubtitle, FilterBuilder.BuildFilter(AppSettings.ReportFileName, AppSettings.InputFile), AppPaths2.GetConnectionKey(), ManifestKeyHolder.GetInt(456540))
            If RowSelector2.[Select](TableLookup.GetTable(DataSetAccessor.GetTables(_dataSet), ManifestDataHolder.GetString2(464573)), FilterBuilder3.BuildFilter(ManifestDataHolder.GetString2(218078), SessionState.ToStr(nodeKey), ManifestDataHolder.GetString2(12688))).Length > ManifestKeyHolder.GetInt(456544) Then
                If IntConverter.ToInteger(_remoteServer.ExecuteNonQueryNew(AppSettings.ReportSubtitle, FilterBuilder3.BuildFilter(ManifestDataHolder.GetString2(557000), SessionState.ToStr(nodeKey), ManifestDataHolder.GetString2(12688)),
                                             AppSettings.LastMessage, Nothing)) > ManifestKeyHolder.GetInt(456548) Or App.StringComparer.CompareString(StringConverter2.AsString(AppSettings.LastMessage), "", ManifestKeyHolder.GetInt(456552) <> 0) = ManifestKeyHolder.GetInt(456556) Then
                    Dim cells As Object = NodeAccessor.GetCells(node)
                    Dim cellArgs As Object() = New Object(ManifestKeyHolder.GetInt(456560) - 1) {}
                    cellArgs(ManifestKeyHolder.GetInt(456564)) = ManifestKeyHolder.GetInt(456568)
                    cellArgs(ManifestKeyHolder.GetInt(456572)) = ManifestKeyHolder.GetInt(456576)
                    LateIndexSetter.InvokeSet(cells, cellArgs, Nothing, ManifestKeyHolder.GetInt(456580) <> 0, ManifestKeyHolder.GetInt(456584) <> 0)
                    ReloadTaxonomy()
                Else
                    Dim result As MsgBoxResult = MessageBoxHelper.ShowMessage(ManifestDataHolder.GetString2(555706), CType(ManifestKeyHolder.GetInt(456588), MsgBoxStyle), Nothing)
                End If
            Else
                Dim command As OleDbCommand
                command = CommandFactory.Create()
                CommandTextSetter.SetText(command, ManifestDataHolder.GetString2(556744))
                Dim keyParameter As OleDbParameter
                keyParameter = ParameterValueAdder.AddParameter(CommandAccessor.GetParameters(command), ManifestDataHolder.GetString2(464762), nodeKey)
                Dim firstParameter As OleDbParameter
                firstParameter = ParameterValueAdder.AddParameter(CommandAccessor.GetParameters(command), ManifestDataHolder.GetString2(37901), firstValue)
                Dim secondParameter As OleDbParameter
                secondParameter = ParameterValueAdder.AddParameter(CommandAccessor.GetParameters(command), ManifestDataHolder.GetString2(394527), secondValue)
                Dim orderParameter As OleDbParameter
                orderParameter = ParameterValueAdder.AddParameter(CommandAccessor.GetParameters(command), ManifestDataHolder.GetString2(467118), CObj(ManifestKeyHolder.GetInt(456592)))
                If IntConverter.ToInteger(_remoteServer.ExecuteNonQueryNew(AppSettings.ReportSubtitle, CommandTextReader.GetCommandText(command), AppSettings.LastMessage, SessionState.SerializeParameters(command))) > ManifestKeyHolder.GetInt(456596) Or App.StringComparer.CompareString(StringConverter2.AsString(AppSettings.LastMessage), "", ManifestKeyHolder.GetInt(456600) <> 0) = ManifestKeyHolder.GetInt(456604) Then
                    Dim cells As Object = NodeAccessor.GetCells(node)
                    Dim cellArgs As Object() = New Object(ManifestKeyHolder.GetInt(456608) - 1) {}
                    cellArgs(ManifestKeyHolder.GetInt(456612)) = ManifestKeyHolder.GetInt(456616)
                    cellArgs(ManifestKeyHolder.GetInt(456620)) = ManifestKeyHolder.GetInt(456624)
                    LateIndexSetter.InvokeSet(cells, cellArgs, Nothing, ManifestKeyHolder.GetInt(456628) <> 0, ManifestKeyHolder.GetInt(456632) <> 0)
                    ReloadTaxonomy()
                Else
                    Dim result As MsgBoxResult = MessageBoxHelper.ShowMessage(ManifestDataHolder.GetString2(378619), CType(ManifestKeyHolder.GetInt(456636), MsgBoxStyle), Nothing)
                End If
            End If
        Catch ex As Exception
            Dim result As DialogResult
            result = MessageDisplayer.Display(ManifestDataHolder.GetString2(555997))
        End Try
        FormatNodeCells(node)
    End Sub

    ''' <summary>
    ''' Passing Nothing hands BuildReport no starting node, unlike OnCurrentNodeAction, which passes
    ''' the current one.
    ''' </summary>
    Private Sub OnNewNodeClick(ByVal sender As Object, ByVal e As EventArgs)
        RefreshReport(Nothing)
    End Sub

    ''' <summary>
    ''' Asks a question first and stores in GridState2.IsSelected whether the chosen button matches
    ''' the expected result. It then sets the report options from the four AppSettings filters and
    ''' the chosen font, and builds the report from _dataSet and tgv_Taxonomy. node goes to
    ''' BuildReport unchanged.
    ''' </summary>
    Private Sub RefreshReport(Optional ByVal node As TreeGridNode = Nothing)
        If CInt(MessageBoxPresenter.Show(ManifestDataHolder.GetString2(557113), ManifestDataHolder.GetString2(37319), CType(ManifestKeyHolder.GetInt(456640), MessageBoxButtons), CType(ManifestKeyHolder.GetInt(456644), MessageBoxIcon))) = ManifestKeyHolder.GetInt(456648) Then
            GridState2.IsSelected = ManifestKeyHolder.GetInt(456652) <> 0
        Else
            GridState2.IsSelected = ManifestKeyHolder.GetInt(456656) <> 0
        End If
        ' The options and title are set before BuildReport on every call, so the build always sees
        ' the combo values of that moment; OnLoadReport repeats the same steps in the same order.
        SessionState.SetReportOptions(AppSettings.YearFilter, AppSettings.MonthFilter, AppSettings.DayFilter, AppSettings.HourFilter, ComboSelection.GetText(cmb_Font))
        GridState2.GridTitle = ComboSelection.GetText(WebCombo1)
        GridState2.BuildReport(_dataSet, tgv_Taxonomy, ComboSelectedIndexReader.GetSelectedIndex(cmb_LvlOfRounding), ComboSelectedIndexReader.GetSelectedIndex(cmb_Roundingoff), ManifestKeyHolder.GetInt(456660) <> 0, ManifestKeyHolder.GetInt(456664) <> 0, node)
    End Sub

    Private Sub OnCloseClick(ByVal sender As Object, ByVal e As EventArgs)
        FormCloser.CloseForm(Me)
    End Sub

    ''' <summary>
    ''' Maps the first four entries of cmb_Details to four fixed YearFilter values; any other index,
    ''' including no selection, leaves YearFilter as it was.
    ''' </summary>
    Private Sub OnDetailsChanged(ByVal sender As Object, ByVal e As EventArgs)
        Dim selectedIndex As Integer
        selectedIndex = ComboSelectedIndexReader.GetSelectedIndex(cmb_Details)
        Select Case selectedIndex
            Case 0
                AppSettings.YearFilter = ManifestKeyHolder.GetInt(456668)
            Case 1
                AppSettings.YearFilter = ManifestKeyHolder.GetInt(456672)
            Case 2
                AppSettings.YearFilter = ManifestKeyHolder.GetInt(456676)
            Case 3
                AppSettings.YearFilter = ManifestKeyHolder.GetInt(456680)
        End Select
    End Sub

    ''' <summary>
    ''' MonthFilter is the selected index shifted by a fixed offset, so it tracks the combo
    ''' position: moving one entry down raises it by one.
    ''' </summary>
    Private Sub OnReportTypeChanged(ByVal sender As Object, ByVal e As EventArgs)
        AppSettings.MonthFilter = ComboSelectedIndexReader.GetSelectedIndex(cmb_ReprtType) + ManifestKeyHolder.GetInt(456684)
    End Sub

    Private Sub OnNoOpChanged(ByVal sender As Object, ByVal e As EventArgs)
    End Sub

    Private Sub OnRoundingChanged(ByVal sender As Object, ByVal e As EventArgs)
        ' Until _isInitialized is set, index changes neither store HourFilter nor call
        ' LoadTaxonomyTree, so changes made while the form is being set up do not start a load.
        If _isInitialized Then
            AppSettings.HourFilter = ComboSelectedIndexReader.GetSelectedIndex(cmb_Roundingoff)
            LoadTaxonomyTree()
        End If

    End Sub

    Private Sub OnNoOpClick(ByVal sender As Object, ByVal e As EventArgs)
    End Sub

    ''' <summary>
    ''' Passes a fixed value to UpdateNodeOrder. OnDeleteClick and OnRemoveClick both call
    ''' UpdateNodeLevel and differ only in the value they pass.
    ''' </summary>
    Private Sub OnRecalcClick(ByVal sender As Object, ByVal e As EventArgs)
        UpdateNodeOrder(ManifestKeyHolder.GetInt(456688), tgv_Taxonomy.CurrentNode)
    End Sub

    Private Sub OnDeleteClick(ByVal sender As Object, ByVal e As EventArgs)
        UpdateNodeLevel(ManifestKeyHolder.GetInt(456692), tgv_Taxonomy.CurrentNode)
    End Sub

    Private Sub OnRemoveClick(ByVal sender As Object, ByVal e As EventArgs)
        UpdateNodeLevel(ManifestKeyHolder.GetInt(456696), tgv_Taxonomy.CurrentNode)
    End Sub

    ''' <summary>
    ''' Stores value on the server for the current node's key. The key is read from one cell of node
    ''' through a late-bound index read. If a _dataSet table already has a row for that key, a
    ''' statement joined from text parts is sent; otherwise a command with the key and value as
    ''' parameters is sent. Either way the local data is refreshed afterwards, and an exception is
    ''' shown with its own message.
    ''' </summary>
    Private Sub UpdateNodeOrder(ByVal value As Integer, ByVal node As TreeGridNode)
        Try
            _remoteServer.InitialiseConn(AppSettings.ReportSubtitle, FilterBuilder.BuildFilter(AppSettings.ReportFileName, AppSettings.InputFile), AppPaths2.GetConnectionKey(), ManifestKeyHolder.GetInt(456700))
            Dim cells As Object = NodeAccessor.GetCells(node)
            Dim cellArgs As Object() = New Object(ManifestKeyHolder.GetInt(456704) - 1) {}
            cellArgs(ManifestKeyHolder.GetInt(456708)) = ManifestKeyHolder.GetInt(456712)
            Dim nodeKey As String
            nodeKey = App.StringConverter.ToText(App.LateIndexReader.InvokeGet(cells, cellArgs, Nothing))
            ' This lookup uses a different table and filter column from the record methods above,
            ' so a node can take the joined-text path here and the parameterized path there.
            If RowSelector2.[Select](TableLookup.GetTable(DataSetAccessor.GetTables(_dataSet), ManifestDataHolder.GetString2(548112)), FilterBuilder3.BuildFilter(ManifestDataHolder.GetString2(359714), SessionState.ToStr(nodeKey), ManifestDataHolder.GetString2(12688))).Length > ManifestKeyHolder.GetInt(456716) Then
                ' Five slots are filled by index, three with fixed texts, one with the value as
                ' text and one with the key, and ArrayJoiner turns them into a single statement,
                ' so the slots must stay where they are.
                Dim parts As String() = New String(ManifestKeyHolder.GetInt(456720) - 1) {}
                parts(ManifestKeyHolder.GetInt(456724)) = ManifestDataHolder.GetString2(557150)
                parts(ManifestKeyHolder.GetInt(456728)) = IndexFormatter.ToText(value)
                parts(ManifestKeyHolder.GetInt(456732)) = ManifestDataHolder.GetString2(548705)
                parts(ManifestKeyHolder.GetInt(456736)) = SessionState.ToStr(nodeKey)
                parts(ManifestKeyHolder.GetInt(456740)) = ManifestDataHolder.GetString2(12688)
                ' The Then branch is empty: nothing is shown when the count is at or below the
                ' threshold and the LastMessage test fails. In every other case LastMessage is
                ' shown in a message box.
                If IntConverter.ToInteger(_remoteServer.ExecuteNonQueryNew(AppSettings.ReportSubtitle, ArrayJoiner.JoinValues(parts),
                   AppSettings.LastMessage, Nothing)) <= ManifestKeyHolder.GetInt(456744) And App.StringComparer.CompareString(StringConverter2.AsString(AppSettings.LastMessage), "", ManifestKeyHolder.GetInt(456748) <> 0) <> ManifestKeyHolder.GetInt(456752) Then
                Else
                    Dim result As MsgBoxResult = MessageBoxHelper.ShowMessage(AppSettings.LastMessage, CType(ManifestKeyHolder.GetInt(456756), MsgBoxStyle), Nothing)
                End If
                ' RefreshTaxonomyData runs whichever way the statement went, so the data is
                ' reloaded even when the message box appeared.
                RefreshTaxonomyData()
            Else
                ' The command is kept in the _command2 field rather than a local, so each call
                ' here or in UpdateNodeLevel replaces the one left by the previous call.
                Me._command2 = CommandFactory.Create()
                CommandTextSetter.SetText(Me._command2, ManifestDataHolder.GetString2(557213))
                Dim keyParameter As OleDbParameter
                keyParameter = ParameterValueAdder.AddParameter(CommandAccessor.GetParameters(Me._command2), ManifestDataHolder.GetString2(548908), nodeKey)
                Dim valueParameter As OleDbParameter
                valueParameter = ParameterValueAdder.AddParameter(CommandAccessor.GetParameters(Me._command2), ManifestDataHolder.GetString2(467118), CObj(value))
                If IntConverter.ToInteger(_remoteServer.ExecuteNonQueryNew(AppSettings.ReportSubtitle, CommandTextReader.GetCommandText(Me._command2), AppSettings.LastMessage, SessionState.SerializeParameters(Me._command2))) <= ManifestKeyHolder.GetInt(456760) And App.StringComparer.CompareString(StringConverter2.AsString(AppSettings.LastMessage), "", ManifestKeyHolder.GetInt(456764) <> 0) <> ManifestKeyHolder.GetInt(456768) Then
                Else
                    Dim result As MsgBoxResult = MessageBoxHelper.ShowMessage(AppSettings.LastMessage, CType(ManifestKeyHolder.GetInt(456772), MsgBoxStyle), Nothing)
                End If
                RefreshTaxonomyData()
            End If
        Catch ex As Exception
            ' Unlike the record methods, which show a fixed text, this shows the exception's own
            ' message.
            Dim result As DialogResult = MessageDisplayer.Display(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Follows the same flow as UpdateNodeOrder, with its own fixed statement parts and command
    ''' text, and binds the value under a different parameter name. Both the delete and the remove
    ''' menu actions arrive here, each with its own value.
    ''' </summary>
    Private Sub UpdateNodeLevel(ByVal value As Integer, ByVal node As TreeGridNode)
        Try
            _remoteServer.InitialiseConn(AppSettings.ReportSubtitle, FilterBuilder.BuildFilter(AppSettings.ReportFileName, AppSettings.InputFile), AppPaths2.GetConnectionKey(), ManifestKeyHolder.GetInt(456776))
            Dim cells As Object = NodeAccessor.GetCells(node)
            Dim cellArgs As Object() = New Object(ManifestKeyHolder.GetInt(456780) - 1) {}
            cellArgs(ManifestKeyHolder.GetInt(456784)) = ManifestKeyHolder.GetInt(456788)
            Dim nodeKey As String
            nodeKey = App.StringConverter.ToText(App.LateIndexReader.InvokeGet(cells, cellArgs, Nothing))
            If RowSelector2.[Select](TableLookup.GetTable(DataSetAccessor.GetTables(_dataSet), ManifestDataHolder.GetString2(548112)), FilterBuilder3.BuildFilter(ManifestDataHolder.GetString2(359714), SessionState.ToStr(nodeKey), ManifestDataHolder.GetString2(12688))).Length > ManifestKeyHolder.GetInt(456792) Then
                Dim parts As String() = New String(ManifestKeyHolder.GetInt(456796) - 1) {}
                parts(ManifestKeyHolder.GetInt(456800)) = ManifestDataHolder.GetString2(557349)
                parts(ManifestKeyHolder.GetInt(456804)) = IndexFormatter.ToText(value)
                parts(ManifestKeyHolder.GetInt(456808)) = ManifestDataHolder.GetString2(548705)
                parts(ManifestKeyHolder.GetInt(456812)) = SessionState.ToStr(nodeKey)
                parts(ManifestKeyHolder.GetInt(456816)) = ManifestDataHolder.GetString2(12688)
                If IntConverter.ToInteger(_remoteServer.ExecuteNonQueryNew(AppSettings.ReportSubtitle, ArrayJoiner.JoinValues(parts),
                   AppSettings.LastMessage, Nothing)) <= ManifestKeyHolder.GetInt(456820) And App.StringComparer.CompareString(StringConverter2.AsString(AppSettings.LastMessage), "", ManifestKeyHolder.GetInt(456824) <> 0) <> ManifestKeyHolder.GetInt(456828) Then
                Else
                    Dim result As MsgBoxResult = MessageBoxHelper.ShowMessage(AppSettings.LastMessage, CType(ManifestKeyHolder.GetInt(456832), MsgBoxStyle), Nothing)
                End If
                RefreshTaxonomyData()
            Else
                Me._command2 = CommandFactory.Create()
                CommandTextSetter.SetText(Me._command2, ManifestDataHolder.GetString2(557412))
                Dim keyParameter As OleDbParameter
                keyParameter = ParameterValueAdder.AddParameter(CommandAccessor.GetParameters(Me._command2), ManifestDataHolder.GetString2(548908), nodeKey)
                Dim valueParameter As OleDbParameter
                valueParameter = ParameterValueAdder.AddParameter(CommandAccessor.GetParameters(Me._command2), ManifestDataHolder.GetString2(467101), CObj(value))
                If IntConverter.ToInteger(_remoteServer.ExecuteNonQueryNew(AppSettings.ReportSubtitle, CommandTextReader.GetCommandText(Me._command2), AppSettings.LastMessage, SessionState.SerializeParameters(Me._command2))) <= ManifestKeyHolder.GetInt(456836) And App.StringComparer.CompareString(StringConverter2.AsString(AppSettings.LastMessage), "", ManifestKeyHolder.GetInt(456840) <> 0) <> ManifestKeyHolder.GetInt(456844) Then
                Else
                    Dim result As MsgBoxResult = MessageBoxHelper.ShowMessage(AppSettings.LastMessage, CType(ManifestKeyHolder.GetInt(456848), MsgBoxStyle), Nothing)
                End If
                RefreshTaxonomyData()
            End If
        Catch ex As Exception
            Dim result As DialogResult = MessageDisplayer.Display(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Empties WebTextBox1 and gives it the default fore colour; ResetValueText does the opposite,
    ''' putting back a fixed text in the blank colour.
    ''' </summary>
    Private Sub ClearValueText(ByVal sender As Object, ByVal e As EventArgs)
        ControlTextWriter.SetText(WebTextBox1, "")
        ForeColorSetter.SetForeColor(WebTextBox1, ForeColorProvider.GetDefault())
    End Sub

    ''' <summary>
    ''' Walks tgv_Taxonomy by a path of child indexes. If the node reached has expectedText in one
    ''' of its cells, it can record the node in _secondItemList and scroll to it. The path is split
    ''' on one separator character, and each non-empty part, read as a number, indexes first the
    ''' top-level nodes and then the children of the node reached so far. For parts "3" then "1" in
    ''' visiting order, the walk takes tgv_Taxonomy.Nodes(3) and then its Nodes(1).
    ''' </summary>
    Private Sub SelectNodeByPath(ByVal nodePath As String, ByVal expectedText As String, Optional ByVal selectRow As Boolean = False, Optional ByVal addToList As Boolean = True)
        Dim separators As Char() = New Char(ManifestKeyHolder.GetInt(456852) - 1) {}
        separators(ManifestKeyHolder.GetInt(456856)) = ChrW(ManifestKeyHolder.GetInt(456860))
        Dim parts As Array
        parts = StringSplitter2.Split(nodePath, separators)
        Dim currentNode As TreeGridNode
        currentNode = Nothing
        ' The loop bounds and step come from the key table, so they, not the path text, set the
        ' order in which parts are visited.
        For index As Integer = ArrayLengthReader.GetLength(parts) - ManifestKeyHolder.GetInt(456864) To ManifestKeyHolder.GetInt(456876) Step ManifestKeyHolder.GetInt(456872)
            ' Empty parts, such as those left by doubled or trailing separators, are skipped and
            ' do not move the walk.
            If App.StringComparer.CompareString(StringConverter2.AsString(SessionState.Clean(ArrayAccess.GetItem(parts, index))), "", ManifestKeyHolder.GetInt(456868) <> 0) <> 0 Then
                If currentNode IsNot Nothing Then
                    If Not NodeChildrenChecker.HasChildren(currentNode) Then
                        ' A childless node stops the descent but not the loop: currentNode stays
                        ' where it is, and each later non-empty part shows the message again.
                        Dim result As DialogResult = MessageDisplayer.Display(ManifestDataHolder.GetString2(454713))
                    Else
                        ' The parent is expanded before its child is taken, so the child row is
                        ' displayed when selectRow later makes it current.
                        Dim expanded As Boolean = currentNode.Expand()
                        currentNode = currentNode.Nodes(CInt(IntegerConverter.ToNumber(App.DoubleConverter.ToDouble(ArrayAccess.GetItem(parts, index)))))
                    End If
                Else
                    currentNode = tgv_Taxonomy.Nodes(CInt(IntegerConverter.ToNumber(App.DoubleConverter.ToDouble(ArrayAccess.GetItem(parts, index)))))
                End If
            End If
        Next
        ' If every part was empty, currentNode is still Nothing at this point; OnNodeSearchKeyDown
        ' wraps its call in a Try whose Catch ignores any resulting error.
        Dim cells As Object = NodeAccessor.GetCells(currentNode)
        Dim cellArgs As Object() = New Object(ManifestKeyHolder.GetInt(456880) - 1) {}
        cellArgs(ManifestKeyHolder.GetInt(456884)) = ManifestKeyHolder.GetInt(456888)
        ' Both texts are normalized and the test is containment, so a cell whose longer text
        ' includes expectedText still matches. When nothing matches, nothing is recorded or
        ' selected.
        If StringMatcher.Contains(TextNormalizer.Normalize(KeyConverter.ToKey(App.LateIndexReader.InvokeGet(cells, cellArgs, Nothing))), TextNormalizer.Normalize(StringConverter2.AsString(SessionState.Clean(expectedText)))) Then
            If addToList Then
                Dim position As Integer = ListIndexer.AddItem(_secondItemList, currentNode)
            End If
            If selectRow Then
                GridCurrentCellSetter.SetCurrentCell(tgv_Taxonomy, CellCollectionAccessor.GetCell(currentNode.Cells, ManifestKeyHolder.GetInt(456892)))
                ' The target row is placed a fixed number of rows below the top of the view, and
                ' Math.Max keeps the first displayed row at 0 or more. With row index 2 and an
                ' offset of 5, the first displayed row is 0, not -3.
                GridScrollPositioner.SetFirstDisplayedRow(tgv_Taxonomy, Math.Max(0, CellIndexReader.GetRowIndex(CellCollectionAccessor.GetCell(currentNode.Cells, ManifestKeyHolder.GetInt(456896))) - ManifestKeyHolder.GetInt(456900)))
            End If
        End If
    End Sub

    ''' <summary>
    ''' Only when the tree has more nodes than a threshold does a key press open the node search
    ''' dialog. The dialog is given the pressed key as text, the data set, one of its tables,
    ''' WebCombo1's text and _elementNodes. After the modal dialog closes and is disposed, focus
    ''' returns to the grid, and if AppSettings.IsAutoSave is set, the node for
    ''' AppSettings.TemplateName is selected.
    ''' </summary>
    Private Sub OnNodeSearchKeyDown(ByVal sender As Object, ByVal e As KeyEventArgs)
        If tgv_Taxonomy.Nodes.Count > ManifestKeyHolder.GetInt(456904) Then
            Dim selectForm As Frm_NewSelectNode2013
            selectForm = New Frm_NewSelectNode2013()
            Dim result As DialogResult
            Dim keyChar As Char = App.CharConverter.ToChar(CInt(KeyCodeReader.GetKeyValue(e)))
            selectForm.SendOption(_dataSet, CharToString.Convert(keyChar), TableLookup.GetTable(DataSetAccessor.GetTables(_dataSet), ManifestDataHolder.GetString2(26277)), ComboSelection.GetText(WebCombo1), _elementNodes)
            ' The dialog is placed at the screen position of SplitContainer1's first panel.
            ControlLocationSetter.SetLocation(selectForm, New System.Drawing.Point(PointX.GetPoint(PanelLocator.GetScreenLocation(Panel1Accessor.GetPanel1(SplitContainer1)))))
            result = DialogRunner.ShowDialog(selectForm)
            selectForm.Dispose()
            Dim focused As Boolean
            focused = ControlFocuser.FocusControl(tgv_Taxonomy)
            ' The flag is reset before the selection runs, so a later key press does not select
            ' again unless the flag is set anew.
            If AppSettings.IsAutoSave Then
                AppSettings.IsAutoSave = ManifestKeyHolder.GetInt(456908) <> 0
                Dim foundPath As String
                ' The value found in _conceptNodes under TemplateName becomes the path for
                ' SelectNodeByPath, and the empty Catch ignores any failure in the walk.
                foundPath = App.StringConverter.ToText(HashLookup.GetValue(_conceptNodes, AppSettings.TemplateName))
                Try
                    SelectNodeByPath(foundPath, AppSettings.TemplateName, ManifestKeyHolder.GetInt(456912) <> 0, ManifestKeyHolder.GetInt(456916) <> 0)
                Catch ex As Exception
                End Try
                ' Both settings are cleared whether or not the selection worked, so the next
                ' search starts with no pending target.
                AppSettings.TemplateName = ""
                AppSettings.OutputFile = ""
            End If
        End If
    End Sub

    Private Sub ResetValueText(ByVal sender As Object, ByVal e As EventArgs)
        ControlTextWriter.SetText(WebTextBox1, ManifestDataHolder.GetString2(217678))
        ForeColorSetter.SetForeColor(WebTextBox1, BlankColorProvider.GetColor())
    End Sub

    ''' <summary>
    ''' Runs when a background worker completes and sizes four columns, each as the grid width minus
    ''' a margin, times a factor for that column. With a width of 1000, a margin of 40 and a factor
    ''' of 0.25, a column becomes 240 pixels wide.
    ''' </summary>
    Private Sub ResizeTaxonomyColumns(ByVal sender As Object, ByVal e As RunWorkerCompletedEventArgs)
        Try
            ' The four widths share one Try with an empty Catch, so an exception on one column
            ' skips all the columns after it.
            ColumnWidthSetter.SetWidth(GridColumnReader.GetColumn(ColumnsAccessor.GetColumns(tgv_Taxonomy), ManifestKeyHolder.GetInt(456920)), CInt(IntegerConverter.ToNumber((ControlWidth.GetWidth(tgv_Taxonomy) - ManifestKeyHolder.GetInt(456924)) * ManifestKeyHolder.GetConstant(456928))))
            ColumnWidthSetter.SetWidth(GridColumnReader.GetColumn(ColumnsAccessor.GetColumns(tgv_Taxonomy), ManifestKeyHolder.GetInt(456936)), CInt(IntegerConverter.ToNumber((ControlWidth.GetWidth(tgv_Taxonomy) - ManifestKeyHolder.GetInt(456940)) * ManifestKeyHolder.GetConstant(456944))))
            ColumnWidthSetter.SetWidth(GridColumnReader.GetColumn(ColumnsAccessor.GetColumns(tgv_Taxonomy), ManifestKeyHolder.GetInt(456952)), CInt(IntegerConverter.ToNumber((ControlWidth.GetWidth(tgv_Taxonomy) - ManifestKeyHolder.GetInt(456956)) * ManifestKeyHolder.GetConstant(456960))))
            ColumnWidthSetter.SetWidth(GridColumnReader.GetColumn(ColumnsAccessor.GetColumns(tgv_Taxonomy), ManifestKeyHolder.GetInt(456968)), CInt(IntegerConverter.ToNumber((ControlWidth.GetWidth(tgv_Taxonomy) - ManifestKeyHolder.GetInt(456972)) * ManifestKeyHolder.GetConstant(456976))))
        Catch ex As Exception
        End Try
    End Sub

    Private Sub HandleEmptyPair(ByVal first As String, ByVal second As String)
    End Sub

    ''' <summary>
    ''' In demo mode it stops here after a message. Otherwise it notifies the session, sets the same
    ''' options and title as RefreshReport, and builds the report only when AppSettings.CategoryName
    ''' equals one of the two texts also passed to Notify. The two builds differ only in their two
    ''' flag values. Any other category builds nothing, and GridState2.IsSelected keeps whatever
    ''' RefreshReport last stored.
    ''' </summary>
    Private Sub OnLoadReport(ByVal sender As Object, ByVal e As EventArgs)
        If XBRL.IsDemo Then
            Dim result As MsgBoxResult
            result = MessageBoxHelper.ShowMessage(ManifestDataHolder.GetString2(557548), CType(ManifestKeyHolder.GetInt(456984), MsgBoxStyle), Nothing)
            Return
        End If
        SessionState.Notify(ManifestKeyHolder.GetInt(456988), ManifestDataHolder.GetString2(557607), ManifestDataHolder.GetString2(126087), ManifestDataHolder.GetString2(557654), ManifestDataHolder.GetString2(557679), "")
        SessionState.SetReportOptions(AppSettings.YearFilter, AppSettings.MonthFilter, AppSettings.DayFilter, AppSettings.HourFilter, ComboSelection.GetText(cmb_Font))
        GridState2.GridTitle = ComboSelection.GetText(WebCombo1)
        If App.StringComparer.CompareString(AppSettings.CategoryName, ManifestDataHolder.GetString2(557654), ManifestKeyHolder.GetInt(456992) <> 0) = 0 Then
            GridState2.BuildReport(_dataSet, tgv_Taxonomy, ComboSelectedIndexReader.GetSelectedIndex(cmb_LvlOfRounding), ComboSelectedIndexReader.GetSelectedIndex(cmb_Roundingoff), ManifestKeyHolder.GetInt(456996) <> 0, ManifestKeyHolder.GetInt(457000) <> 0, Nothing)
        ElseIf App.StringComparer.CompareString(AppSettings.CategoryName, ManifestDataHolder.GetString2(557679), ManifestKeyHolder.GetInt(457004) <> 0) = 0 Then
            GridState2.BuildReport(_dataSet, tgv_Taxonomy, ComboSelectedIndexReader.GetSelectedIndex(cmb_LvlOfRounding), ComboSelectedIndexReader.GetSelectedIndex(cmb_Roundingoff), ManifestKeyHolder.GetInt(457008) <> 0, ManifestKeyHolder.GetInt(457012) <> 0, Nothing)
        End If
    End Sub

    ''' <summary>
    ''' Acts only when a node is current; the report is then built with that node passed to
    ''' BuildReport.
    ''' </summary>
    Private Sub OnCurrentNodeAction(ByVal sender As Object, ByVal e As EventArgs)
        If tgv_Taxonomy.CurrentNode IsNot Nothing Then
            RefreshReport(tgv_Taxonomy.CurrentNode)
        End If
    End Sub

    ''' <summary>
    ''' Opens the content editor on the current node, passing the default date format as a code.
    ''' After the modal dialog closes, AppSettings.ViewName is written into one cell of the node
    ''' unless it equals a fixed text. OnEditNodeMenuClick repeats these steps exactly, so the two
    ''' must be changed together.
    ''' </summary>
    Private Sub OnEditContentClick(ByVal sender As Object, ByVal e As EventArgs)
        If tgv_Taxonomy.CurrentNode IsNot Nothing Then
            Dim editForm As frm_EditContent
            editForm = New frm_EditContent
            editForm.SendOption(tgv_Taxonomy.CurrentNode, CodeConverter.ToCode(AppSettings.DefaultDateFormat))
            Dim result As DialogResult
            result = DialogRunner.ShowDialog(editForm)
            editForm.Dispose()
            If App.StringComparer.CompareString(AppSettings.ViewName, ManifestDataHolder.GetString2(37706), ManifestKeyHolder.GetInt(457016) <> 0) <> 0 Then
                CellWriter.SetValue(CellCollectionAccessor.GetCell(tgv_Taxonomy.CurrentNode.Cells, ManifestKeyHolder.GetInt(457020)), AppSettings.ViewName)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Performs the same steps as OnEditContentClick, started from the node menu.
    ''' </summary>
    Private Sub OnEditNodeMenuClick(ByVal sender As Object, ByVal e As EventArgs)
        If tgv_Taxonomy.CurrentNode IsNot Nothing Then
            Dim editForm As frm_EditContent
            editForm = New frm_EditContent
            editForm.SendOption(tgv_Taxonomy.CurrentNode, CodeConverter.ToCode(AppSettings.DefaultDateFormat))
            Dim result As DialogResult
            result = DialogRunner.ShowDialog(editForm)
            editForm.Dispose()
            If App.StringComparer.CompareString(AppSettings.ViewName, ManifestDataHolder.GetString2(37706), ManifestKeyHolder.GetInt(457024) <> 0) <> 0 Then
                CellWriter.SetValue(CellCollectionAccessor.GetCell(tgv_Taxonomy.CurrentNode.Cells, ManifestKeyHolder.GetInt(457028)), AppSettings.ViewName)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Refills cmb_Font with every family FontFamilyProvider returns and restores the saved choice
    ''' from AppSettings.ModuleName. It also checks chk_Var when AppSettings.PriorityLevel has a
    ''' given value, which is the value ChkVarCheckedChanged stores. An error leaves the combo
    ''' filled only as far as the loop got.
    ''' </summary>
    Private Sub LoadFontFamilies()
        Try
            If AppSettings.PriorityLevel = ManifestKeyHolder.GetInt(457032) Then
                CheckBoxStateSetter.SetChecked(chk_Var, ManifestKeyHolder.GetInt(457036) <> 0)
            End If
            ComboItemsClearer.ClearItems(ComboItemsProvider.GetItems(cmb_Font))
            For Each family As FontFamily In FontFamilyProvider.GetFontFamilies()
                CodeIndexer.AddItem(ComboItemsProvider.GetItems(cmb_Font), TextConverter.Normalize(FontFamilyNameReader.GetName(family)))
            Next
            ComboTextSetter.SetText(cmb_Font, AppSettings.ModuleName)
            ' When the text reads empty after being set, for example because ModuleName is empty,
            ' a fixed index is selected instead.
            If App.StringComparer.CompareString(ComboSelection.GetText(cmb_Font), "", ManifestKeyHolder.GetInt(457048) <> 0) = 0 Then
                ComboIndexSelector.SetSelectedIndex(cmb_Font, ManifestKeyHolder.GetInt(457052))
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Owner-draws each font name in its own typeface, at the size of the font the event supplies.
    ''' An item index equal to a fixed sentinel draws nothing.
    ''' </summary>
    Private Sub DrawComboItem(ByVal sender As Object, ByVal e As DrawItemEventArgs)
        Try
            If TabIndexGetter.GetIndex(e) = ManifestKeyHolder.GetInt(457056) Then
                Return
            End If
            Dim combo As ComboBox
            combo = CType(sender, ComboBox)
            Using brush As SolidBrush = SolidBrushFactory.Create(DrawItemColorReader.GetForeColor(e))
                Dim itemFont As Font
                itemFont = FontSourceReader.GetFont(e)
                ' The event's font supplies only the size. A new font is created from the item
                ' text and disposed after drawing, while the Using block disposes the brush. If
                ' creating the font throws, the empty Catch takes it before the background is
                ' drawn, so that item is left undrawn.
                itemFont = NamedFontFactory.CreateFont(KeyConverter.ToKey(ComboItemReader.GetItem(ComboItemsProvider.GetItems(combo), TabIndexGetter.GetIndex(e))), FontSizeReader.GetSize(itemFont))
                ItemBackgroundPainter.DrawBackground(e)
                ItemTextDrawer.DrawString(GraphicsGetter.GetGraphics(e), KeyConverter.ToKey(ComboItemReader.GetItem(ComboItemsProvider.GetItems(combo), TabIndexGetter.GetIndex(e))), itemFont, brush, BoundsConverter.ToRectangleF(RectangleGetter.GetBounds(e)))
                FocusRectangleDrawer.DrawFocusRectangle(e)
                itemFont.Dispose()
            End Using
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Stores chk_Var's state as one of two PriorityLevel values; LoadFontFamilies reads the value
    ''' back to restore the check box.
    ''' </summary>
    Private Sub ChkVarCheckedChanged(ByVal sender As Object, ByVal e As EventArgs)
        If CheckBoxStateReader.IsChecked(chk_Var) Then
            AppSettings.PriorityLevel = ManifestKeyHolder.GetInt(457060)
        Else
            AppSettings.PriorityLevel = ManifestKeyHolder.GetInt(457064)
        End If
    End Sub

    ''' <summary>
    ''' Moves the current cell to a fixed column of the current node and starts editing it; without
    ''' a current node nothing happens.
    ''' </summary>
    Private Sub OnClearSelectionClick(ByVal sender As Object, ByVal e As EventArgs)
        If tgv_Taxonomy.CurrentNode IsNot Nothing Then
            GridCurrentCellSetter.SetCurrentCell(tgv_Taxonomy, CellCollectionAccessor.GetCell(tgv_Taxonomy.CurrentNode.Cells, ManifestKeyHolder.GetInt(457068)))
            Dim editing As Boolean
            editing = GridEditStarter.BeginEdit(tgv_Taxonomy, ManifestKeyHolder.GetInt(457072) <> 0)
        End If
    End Sub

    ''' <summary>
    ''' The menu item's Tag is read as a number and passed to SaveNodeAsSibling with the current
    ''' node, whereas ProcessMenuSelection passes the Tag unchanged to SaveNodeWithText.
    ''' </summary>
    Private Sub ApplyMenuSelection(ByVal sender As Object, ByVal e As EventArgs)
        Dim menuItem As ToolStripMenuItem
        menuItem = CType(sender, ToolStripMenuItem)

        SaveNodeAsSibling(CInt(IntegerConverter.ToNumber(NumberConverter.Format(ControlTagReader.GetTag(menuItem)))), tgv_Taxonomy.CurrentNode)
    End Sub

    Private Sub ProcessMenuSelection(ByVal sender As Object, ByVal e As EventArgs)
        Dim menuItem As ToolStripMenuItem
        menuItem = CType(sender, ToolStripMenuItem)
        SaveNodeWithText(ControlTagReader.GetTag(menuItem), tgv_Taxonomy.CurrentNode)
    End Sub

    Public Delegate Sub DoProcess()
End Class
