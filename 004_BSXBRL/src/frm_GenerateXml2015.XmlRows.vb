' Collects the form's report header values into a list of three-item rows, loads stored values
' back into the form's date pickers and text boxes, and finds nodes in the taxonomy tree grid from
' stored index paths. BuildXmlRows rebuilds ReportRows from form fields and controls.
' ApplyLoadedDates filters a ModelDataSet table by each control's Tag and copies a column of the
' matching row into that control. FindTaxonomyNode turns the path stored in _itemIndexes into a
' TreeGridNode and can write one of its cells, while BuildNodePath climbs from a node toward its
' ancestors. The Get*Field helpers each read one column of a row chosen by id. The first three
' methods swallow every exception, so work done before a failure is kept.
Imports AdvancedDataGridView
Imports App
Partial Public Class frm_GenerateXml2015
    Inherits Form

    ''' <summary>
    ''' Every entry added to ReportRows is a new ArrayList of three items: a key (a form field or a
    ''' control's Tag), a value, and either AppSettings.DefaultDateFormat or
    ''' AppSettings.DefaultNumberFormat. Those are the two values FindTaxonomyNode compares its
    ''' contextType against. An exception ends the method silently and leaves the rows added so far
    ''' in ReportRows.
    ''' </summary>
    Private Sub BuildXmlRows()
        Try
            Dim settings As String = LoadReportSettings()
            ' Both lists are replaced on every call, so rows from an earlier call never carry
            ' over. CurrentRows must get a new ArrayList before each row because ReportRows keeps
            ' a reference to it. Reusing one list would change rows that were already added.
            ReportRows = New ArrayList
            CurrentRows = New ArrayList
            ' Seven fixed rows come first, built from form fields rather than controls, and all
            ' carry the date format setting in the third slot.
            CurrentRows.Add(DefaultCode)
            CurrentRows.Add(EntityName)
            CurrentRows.Add(AppSettings.DefaultDateFormat)
            ReportRows.Add(CurrentRows)
            CurrentRows = New ArrayList
            CurrentRows.Add(StartLabel)
            CurrentRows.Add(PeriodName)
            CurrentRows.Add(AppSettings.DefaultDateFormat)
            ReportRows.Add(CurrentRows)
            CurrentRows = New ArrayList
            CurrentRows.Add(ReportDate)
            CurrentRows.Add(CategoryCode)
            CurrentRows.Add(AppSettings.DefaultDateFormat)
            ReportRows.Add(CurrentRows)
            CurrentRows = New ArrayList
            CurrentRows.Add(DocumentCode)
            CurrentRows.Add(VersionCode)
            CurrentRows.Add(AppSettings.DefaultDateFormat)
            ReportRows.Add(CurrentRows)
            CurrentRows = New ArrayList
            CurrentRows.Add(NameLabel)
            CurrentRows.Add(NatureOfReport)
            CurrentRows.Add(AppSettings.DefaultDateFormat)
            ReportRows.Add(CurrentRows)
            CurrentRows = New ArrayList
            CurrentRows.Add(TypeLabel)
            CurrentRows.Add(ClosureLabel)
            CurrentRows.Add(AppSettings.DefaultDateFormat)
            ReportRows.Add(CurrentRows)
            CurrentRows = New ArrayList
            CurrentRows.Add(ContextLabel)
            CurrentRows.Add(DeleteFlag)
            CurrentRows.Add(AppSettings.DefaultDateFormat)
            ReportRows.Add(CurrentRows)
            ' Each picker adds exactly one row whether it is checked or not, so the number and
            ' order of rows stay the same from call to call. An unchecked picker adds an empty
            ' value under its Tag. Checked pickers all format their value with the same format
            ' string.
            If dte_CStart.Checked Then
                CurrentRows = New ArrayList
                CurrentRows.Add(dte_CStart.Tag)
                CurrentRows.Add(dte_CStart.Value.ToString(ManifestDataHolder.GetString2(618963)))
                CurrentRows.Add(AppSettings.DefaultDateFormat)
                ReportRows.Add(CurrentRows)
            Else
                CurrentRows = New ArrayList
                CurrentRows.Add(dte_CStart.Tag)
                CurrentRows.Add("")
                CurrentRows.Add(AppSettings.DefaultDateFormat)
                ReportRows.Add(CurrentRows)
            End If
            If dte_CEnd.Checked Then
                CurrentRows = New ArrayList
                CurrentRows.Add(dte_CEnd.Tag)
                CurrentRows.Add(dte_CEnd.Value.ToString(ManifestDataHolder.GetString2(618963)))
                CurrentRows.Add(AppSettings.DefaultDateFormat)
                ReportRows.Add(CurrentRows)
            Else
                CurrentRows = New ArrayList
                CurrentRows.Add(dte_CEnd.Tag)
                CurrentRows.Add("")
                CurrentRows.Add(AppSettings.DefaultDateFormat)
                ReportRows.Add(CurrentRows)
            End If
            If dte_CMeetng.Checked Then
                CurrentRows = New ArrayList
                CurrentRows.Add(dte_CMeetng.Tag)
                CurrentRows.Add(dte_CMeetng.Value.ToString(ManifestDataHolder.GetString2(618963)))
                CurrentRows.Add(AppSettings.DefaultDateFormat)
                ReportRows.Add(CurrentRows)
            Else
                CurrentRows = New ArrayList
                CurrentRows.Add(dte_CMeetng.Tag)
                CurrentRows.Add("")
                CurrentRows.Add(AppSettings.DefaultDateFormat)
                ReportRows.Add(CurrentRows)
            End If
            ' A text box counts as filled only when its trimmed length is greater than its own
            ' threshold from the key holder. Otherwise an empty value is stored under the box's
            ' Tag, and the row is still added.
            If Len(Trim(txt_period.Text)) > ManifestKeyHolder.GetInt(582452) Then
                CurrentRows = New ArrayList
                CurrentRows.Add(txt_period.Tag)
                CurrentRows.Add(txt_period.Text)
                CurrentRows.Add(AppSettings.DefaultDateFormat)
                ReportRows.Add(CurrentRows)
            Else
                CurrentRows = New ArrayList
                CurrentRows.Add(txt_period.Tag)
                CurrentRows.Add("")
                CurrentRows.Add(AppSettings.DefaultDateFormat)
                ReportRows.Add(CurrentRows)
            End If
            ' Unlike txt_period, the txt_Py row carries the number format setting in the third
            ' slot in both branches.
            If Len(Trim(txt_Py.Text)) > ManifestKeyHolder.GetInt(582456) Then
                CurrentRows = New ArrayList
                CurrentRows.Add(txt_Py.Tag)
                CurrentRows.Add(txt_Py.Text)
                CurrentRows.Add(AppSettings.DefaultNumberFormat)
                ReportRows.Add(CurrentRows)
            Else
                CurrentRows = New ArrayList
                CurrentRows.Add(txt_Py.Tag)
                CurrentRows.Add("")
                CurrentRows.Add(AppSettings.DefaultNumberFormat)
                ReportRows.Add(CurrentRows)
            End If
            ' The cash-flow value is read once here and used as the value of the row that EndLabel
            ' keys.
            Dim cashFlowType As String = typofcashflow
            CurrentRows = New ArrayList
            ' ClosureLabel is a field, so this assignment lasts beyond the method. The earlier
            ' TypeLabel row still holds the old string because Add stored the string it had then.
            ' After this step ReportRows contains two rows keyed by TypeLabel with different
            ' values.
            ClosureLabel = ManifestDataHolder.GetString2(616438)
            CurrentRows.Add(TypeLabel)
            CurrentRows.Add(ClosureLabel)
            CurrentRows.Add(AppSettings.DefaultDateFormat)
            ReportRows.Add(CurrentRows)
            CurrentRows = New ArrayList
            CurrentRows.Add(EndLabel)
            CurrentRows.Add(cashFlowType)
            CurrentRows.Add(AppSettings.DefaultDateFormat)
            ReportRows.Add(CurrentRows)
            CurrentRows = New ArrayList
            CurrentRows.Add(TitleLabel)
            CurrentRows.Add(ManifestDataHolder.GetString2(317176))
            CurrentRows.Add(AppSettings.DefaultDateFormat)
            ReportRows.Add(CurrentRows)
            CurrentRows = New ArrayList
            CurrentRows.Add(CodeLabel)
            ' LoadReportSettings is called again here, and its return value becomes the value of
            ' the CodeLabel row.
            CurrentRows.Add(LoadReportSettings())
            CurrentRows.Add(AppSettings.DefaultDateFormat)
            ReportRows.Add(CurrentRows)
            ' The prior-period pickers follow the same checked or empty pattern as the
            ' current-period ones, but they carry the number format setting in the third slot.
            If dte_PStart.Checked Then
                CurrentRows = New ArrayList
                CurrentRows.Add(dte_PStart.Tag)
                CurrentRows.Add(dte_PStart.Value.ToString(ManifestDataHolder.GetString2(618963)))
                CurrentRows.Add(AppSettings.DefaultNumberFormat)
                ReportRows.Add(CurrentRows)
            Else
                CurrentRows = New ArrayList
                CurrentRows.Add(dte_PStart.Tag)
                CurrentRows.Add("")
                CurrentRows.Add(AppSettings.DefaultNumberFormat)
                ReportRows.Add(CurrentRows)
            End If
            If dte_PEnd.Checked Then
                CurrentRows = New ArrayList
                CurrentRows.Add(dte_PEnd.Tag)
                CurrentRows.Add(dte_PEnd.Value.ToString(ManifestDataHolder.GetString2(618963)))
                CurrentRows.Add(AppSettings.DefaultNumberFormat)
                ReportRows.Add(CurrentRows)
            Else
                CurrentRows = New ArrayList
                CurrentRows.Add(dte_PEnd.Tag)
                CurrentRows.Add("")
                CurrentRows.Add(AppSettings.DefaultNumberFormat)
                ReportRows.Add(CurrentRows)
            End If
            If dte_PMeetng.Checked Then
                CurrentRows = New ArrayList
                CurrentRows.Add(dte_PMeetng.Tag)
                CurrentRows.Add(dte_PMeetng.Value.ToString(ManifestDataHolder.GetString2(618963)))
                CurrentRows.Add(AppSettings.DefaultNumberFormat)
                ReportRows.Add(CurrentRows)
            Else
                CurrentRows = New ArrayList
                CurrentRows.Add(dte_PMeetng.Tag)
                CurrentRows.Add("")
                CurrentRows.Add(AppSettings.DefaultNumberFormat)
                ReportRows.Add(CurrentRows)
            End If
            ' txt_Srn1 uses the same length-threshold test as the other text boxes, with its own
            ' key-holder threshold and the date format setting.
            If Len(Trim(txt_Srn1.Text)) > ManifestKeyHolder.GetInt(582460) Then
                CurrentRows = New ArrayList
                CurrentRows.Add(txt_Srn1.Tag)
                CurrentRows.Add(txt_Srn1.Text)
                CurrentRows.Add(AppSettings.DefaultDateFormat)
                ReportRows.Add(CurrentRows)
            Else
                CurrentRows = New ArrayList
                CurrentRows.Add(txt_Srn1.Tag)
                CurrentRows.Add("")
                CurrentRows.Add(AppSettings.DefaultDateFormat)
                ReportRows.Add(CurrentRows)
            End If
            ' Closure end is added before closure start, so any code that reads rows by position
            ' sees them in that order.
            If dte_CClosureEnd.Checked Then
                CurrentRows = New ArrayList
                CurrentRows.Add(dte_CClosureEnd.Tag)
                CurrentRows.Add(dte_CClosureEnd.Value.ToString(ManifestDataHolder.GetString2(618963)))
                CurrentRows.Add(AppSettings.DefaultDateFormat)
                ReportRows.Add(CurrentRows)
            Else
                CurrentRows = New ArrayList
                CurrentRows.Add(dte_CClosureEnd.Tag)
                CurrentRows.Add("")
                CurrentRows.Add(AppSettings.DefaultDateFormat)
                ReportRows.Add(CurrentRows)
            End If
            If dte_CClosureStart.Checked Then
                CurrentRows = New ArrayList
                CurrentRows.Add(dte_CClosureStart.Tag)
                CurrentRows.Add(dte_CClosureStart.Value.ToString(ManifestDataHolder.GetString2(618963)))
                CurrentRows.Add(AppSettings.DefaultDateFormat)
                ReportRows.Add(CurrentRows)
            Else
                CurrentRows = New ArrayList
                CurrentRows.Add(dte_CClosureStart.Tag)
                CurrentRows.Add("")
                CurrentRows.Add(AppSettings.DefaultDateFormat)
                ReportRows.Add(CurrentRows)
            End If
        Catch exp As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Each block filters one ModelDataSet table with a condition built from a control's Tag and a
    ''' format setting. If the match count is greater than a threshold, it copies a column of one
    ''' matching row, passed through SessionState.Clean, into the control's Text. A control whose
    ''' Tag matches nothing keeps its current text. The first exception, such as a row index past
    ''' the matches, skips every later control.
    ''' </summary>
    Private Sub ApplyLoadedDates()
        Try
            ' Only the first block uses locals and an explicit Nothing check. The later blocks
            ' inline the same call and use If(x, "") so that Select is never given Nothing.
            Dim dateTable As DataTable = ModelDataSet.Tables(ManifestDataHolder.GetString2(19827))
            Dim condition As String = FilterBuilder2.BuildCondition(ManifestDataHolder.GetString2(618984), SessionState.ToStr(dte_CStart.Tag), ManifestDataHolder.GetString2(42244), AppSettings.DefaultDateFormat)
            If condition Is Nothing Then
                condition = ""
            End If
            ' The row read below is the one at the index the key holder returns, so that index
            ' must fall within the rows that matched.
            If dateTable.Select(condition).Length > ManifestKeyHolder.GetInt(582464) Then
                ' The integer from the key holder becomes Enabled through CBool, where zero gives
                ' False and any other value gives True.
                dte_CStart.Enabled = CBool(ManifestKeyHolder.GetInt(582468))
                ' The condition is built a second time here, the same way as the count above, so
                ' both refer to the same set of rows.
                dte_CStart.Text = SessionState.Clean(ModelDataSet.Tables(ManifestDataHolder.GetString2(19827)).Select(If(FilterBuilder2.BuildCondition(ManifestDataHolder.GetString2(618984), SessionState.ToStr(dte_CStart.Tag), ManifestDataHolder.GetString2(42244), AppSettings.DefaultDateFormat), ""))(ManifestKeyHolder.GetInt(582472))(ManifestDataHolder.GetString2(19943)))
            End If
            If ModelDataSet.Tables(ManifestDataHolder.GetString2(19827)).Select(If(FilterBuilder2.BuildCondition(ManifestDataHolder.GetString2(618984), SessionState.ToStr(dte_CMeetng.Tag), ManifestDataHolder.GetString2(42244), AppSettings.DefaultDateFormat), "")).Length > ManifestKeyHolder.GetInt(582476) Then
                dte_CMeetng.Enabled = CBool(ManifestKeyHolder.GetInt(582480))
                dte_CMeetng.Text = SessionState.Clean(ModelDataSet.Tables(ManifestDataHolder.GetString2(19827)).Select(If(FilterBuilder2.BuildCondition(ManifestDataHolder.GetString2(618984), SessionState.ToStr(dte_CMeetng.Tag), ManifestDataHolder.GetString2(42244), AppSettings.DefaultDateFormat), ""))(ManifestKeyHolder.GetInt(582484))(ManifestDataHolder.GetString2(19943)))
            End If
            ' The prior-period controls pass DefaultNumberFormat to BuildCondition where
            ' current-period controls pass DefaultDateFormat, so the same Tag can select different
            ' rows.
            If ModelDataSet.Tables(ManifestDataHolder.GetString2(19827)).Select(If(FilterBuilder2.BuildCondition(ManifestDataHolder.GetString2(618984), SessionState.ToStr(dte_PStart.Tag), ManifestDataHolder.GetString2(42244), AppSettings.DefaultNumberFormat), "")).Length > ManifestKeyHolder.GetInt(582488) Then
                dte_PStart.Enabled = CBool(ManifestKeyHolder.GetInt(582492))
                dte_PStart.Text = SessionState.Clean(ModelDataSet.Tables(ManifestDataHolder.GetString2(19827)).Select(If(FilterBuilder2.BuildCondition(ManifestDataHolder.GetString2(618984), SessionState.ToStr(dte_PStart.Tag), ManifestDataHolder.GetString2(42244), AppSettings.DefaultNumberFormat), ""))(ManifestKeyHolder.GetInt(582496))(ManifestDataHolder.GetString2(19943)))
            End If
            If ModelDataSet.Tables(ManifestDataHolder.GetString2(19827)).Select(If(FilterBuilder2.BuildCondition(ManifestDataHolder.GetString2(618984), SessionState.ToStr(dte_PEnd.Tag), ManifestDataHolder.GetString2(42244), AppSettings.DefaultNumberFormat), "")).Length > ManifestKeyHolder.GetInt(582500) Then
                dte_PEnd.Enabled = CBool(ManifestKeyHolder.GetInt(582504))
                dte_PEnd.Text = SessionState.Clean(ModelDataSet.Tables(ManifestDataHolder.GetString2(19827)).Select(If(FilterBuilder2.BuildCondition(ManifestDataHolder.GetString2(618984), SessionState.ToStr(dte_PEnd.Tag), ManifestDataHolder.GetString2(42244), AppSettings.DefaultNumberFormat), ""))(ManifestKeyHolder.GetInt(582508))(ManifestDataHolder.GetString2(19943)))
            End If
            If ModelDataSet.Tables(ManifestDataHolder.GetString2(19827)).Select(If(FilterBuilder2.BuildCondition(ManifestDataHolder.GetString2(618984), SessionState.ToStr(dte_PMeetng.Tag), ManifestDataHolder.GetString2(42244), AppSettings.DefaultNumberFormat), "")).Length > ManifestKeyHolder.GetInt(582512) Then
                dte_PMeetng.Enabled = CBool(ManifestKeyHolder.GetInt(582516))
                dte_PMeetng.Text = SessionState.Clean(ModelDataSet.Tables(ManifestDataHolder.GetString2(19827)).Select(If(FilterBuilder2.BuildCondition(ManifestDataHolder.GetString2(618984), SessionState.ToStr(dte_PMeetng.Tag), ManifestDataHolder.GetString2(42244), AppSettings.DefaultNumberFormat), ""))(ManifestKeyHolder.GetInt(582520))(ManifestDataHolder.GetString2(19943)))
            End If
            If ModelDataSet.Tables(ManifestDataHolder.GetString2(19827)).Select(If(FilterBuilder2.BuildCondition(ManifestDataHolder.GetString2(618984), SessionState.ToStr(dte_CEnd.Tag), ManifestDataHolder.GetString2(42244), AppSettings.DefaultDateFormat), "")).Length > ManifestKeyHolder.GetInt(582524) Then
                dte_CEnd.Enabled = CBool(ManifestKeyHolder.GetInt(582528))
                dte_CEnd.Text = SessionState.Clean(ModelDataSet.Tables(ManifestDataHolder.GetString2(19827)).Select(If(FilterBuilder2.BuildCondition(ManifestDataHolder.GetString2(618984), SessionState.ToStr(dte_CEnd.Tag), ManifestDataHolder.GetString2(42244), AppSettings.DefaultDateFormat), ""))(ManifestKeyHolder.GetInt(582532))(ManifestDataHolder.GetString2(19943)))
            End If
            ' The text boxes only receive Text here; their Enabled state is not changed, except
            ' for txt_Srn1 below.
            If ModelDataSet.Tables(ManifestDataHolder.GetString2(19827)).Select(If(FilterBuilder2.BuildCondition(ManifestDataHolder.GetString2(618984), SessionState.ToStr(txt_period.Tag), ManifestDataHolder.GetString2(42244), AppSettings.DefaultDateFormat), "")).Length > ManifestKeyHolder.GetInt(582536) Then
                txt_period.Text = SessionState.Clean(ModelDataSet.Tables(ManifestDataHolder.GetString2(19827)).Select(If(FilterBuilder2.BuildCondition(ManifestDataHolder.GetString2(618984), SessionState.ToStr(txt_period.Tag), ManifestDataHolder.GetString2(42244), AppSettings.DefaultDateFormat), ""))(ManifestKeyHolder.GetInt(582540))(ManifestDataHolder.GetString2(19943)))
            End If
            If ModelDataSet.Tables(ManifestDataHolder.GetString2(19827)).Select(If(FilterBuilder2.BuildCondition(ManifestDataHolder.GetString2(618984), SessionState.ToStr(txt_Py.Tag), ManifestDataHolder.GetString2(42244), AppSettings.DefaultNumberFormat), "")).Length > ManifestKeyHolder.GetInt(582544) Then
                txt_Py.Text = SessionState.Clean(ModelDataSet.Tables(ManifestDataHolder.GetString2(19827)).Select(If(FilterBuilder2.BuildCondition(ManifestDataHolder.GetString2(618984), SessionState.ToStr(txt_Py.Tag), ManifestDataHolder.GetString2(42244), AppSettings.DefaultNumberFormat), ""))(ManifestKeyHolder.GetInt(582548))(ManifestDataHolder.GetString2(19943)))
            End If
            ' txt_Srn1 is the only control with an Else branch. When no stored row matches, its
            ' text is cleared and its Enabled state and SrnCheckBox are set from other key-holder
            ' values, so a value from an earlier load does not linger.
            If ModelDataSet.Tables(ManifestDataHolder.GetString2(19827)).Select(If(FilterBuilder2.BuildCondition(ManifestDataHolder.GetString2(618984), SessionState.ToStr(txt_Srn1.Tag), ManifestDataHolder.GetString2(42244), AppSettings.DefaultDateFormat), "")).Length > ManifestKeyHolder.GetInt(582552) Then
                txt_Srn1.Text = SessionState.Clean(ModelDataSet.Tables(ManifestDataHolder.GetString2(19827)).Select(If(FilterBuilder2.BuildCondition(ManifestDataHolder.GetString2(618984), SessionState.ToStr(txt_Srn1.Tag), ManifestDataHolder.GetString2(42244), AppSettings.DefaultDateFormat), ""))(ManifestKeyHolder.GetInt(582556))(ManifestDataHolder.GetString2(19943)))
                SrnCheckBox.Checked = CBool(ManifestKeyHolder.GetInt(582560))
                txt_Srn1.Enabled = CBool(ManifestKeyHolder.GetInt(582564))
            Else
                txt_Srn1.Text = ""
                SrnCheckBox.Checked = CBool(ManifestKeyHolder.GetInt(582568))
                txt_Srn1.Enabled = CBool(ManifestKeyHolder.GetInt(582572))
            End If
            ' The closure pickers are loaded start first, which is the reverse of the order
            ' BuildXmlRows writes them.
            If ModelDataSet.Tables(ManifestDataHolder.GetString2(19827)).Select(If(FilterBuilder2.BuildCondition(ManifestDataHolder.GetString2(618984), SessionState.ToStr(dte_CClosureStart.Tag), ManifestDataHolder.GetString2(42244), AppSettings.DefaultDateFormat), "")).Length > ManifestKeyHolder.GetInt(582576) Then
                dte_CClosureStart.Enabled = CBool(ManifestKeyHolder.GetInt(582580))
                dte_CClosureStart.Text = SessionState.Clean(ModelDataSet.Tables(ManifestDataHolder.GetString2(19827)).Select(If(FilterBuilder2.BuildCondition(ManifestDataHolder.GetString2(618984), SessionState.ToStr(dte_CClosureStart.Tag), ManifestDataHolder.GetString2(42244), AppSettings.DefaultDateFormat), ""))(ManifestKeyHolder.GetInt(582584))(ManifestDataHolder.GetString2(19943)))
            End If
            If ModelDataSet.Tables(ManifestDataHolder.GetString2(19827)).Select(If(FilterBuilder2.BuildCondition(ManifestDataHolder.GetString2(618984), SessionState.ToStr(dte_CClosureEnd.Tag), ManifestDataHolder.GetString2(42244), AppSettings.DefaultDateFormat), "")).Length > ManifestKeyHolder.GetInt(582588) Then
                dte_CClosureEnd.Enabled = CBool(ManifestKeyHolder.GetInt(582592))
                dte_CClosureEnd.Text = SessionState.Clean(ModelDataSet.Tables(ManifestDataHolder.GetString2(19827)).Select(If(FilterBuilder2.BuildCondition(ManifestDataHolder.GetString2(618984), SessionState.ToStr(dte_CClosureEnd.Tag), ManifestDataHolder.GetString2(42244), AppSettings.DefaultDateFormat), ""))(ManifestKeyHolder.GetInt(582596))(ManifestDataHolder.GetString2(19943)))
            End If
        Catch exp As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Reads the path string stored for nodeKey in _itemIndexes, splits it, and walks tgv_Taxonomy
    ''' one index at a time. The first non-blank part picks a top-level row and each later part
    ''' picks a child of the node reached so far. It returns the node only if its Tag item equals
    ''' nodeKey, otherwise Nothing. A call that passes a cellValue and contextType can also write
    ''' one cell of that node.
    ''' </summary>
    Private Function FindTaxonomyNode(ByVal nodeKey As String, Optional ByVal cellValue As String = "-1", Optional ByVal contextType As String = "-1") As TreeGridNode
        ' A key with no stored path stops the method here before the tree is touched, and the
        ' caller gets Nothing.
        Dim path As String = CStr(_itemIndexes(nodeKey))
        If path Is Nothing Then Return Nothing

        ' The separator set passed to Split is a Char array whose size and filled slot both come
        ' from key-holder values.
        Dim separators(ManifestKeyHolder.GetInt(582600) - 1) As Char
        separators(ManifestKeyHolder.GetInt(582604)) = ChrW(ManifestKeyHolder.GetInt(582608))
        Dim parts As Array = path.Split(separators)
        Dim node As TreeGridNode = Nothing
        Try

            ' The start index is an offset from the last part, and the end and step also come from
            ' the key holder, so the walk order depends on those values rather than on the array
            ' alone.
            For index As Integer = parts.Length - ManifestKeyHolder.GetInt(582612) To ManifestKeyHolder.GetInt(582624) Step ManifestKeyHolder.GetInt(582620)
                ' Blank parts, such as those produced by a leading or doubled separator, are
                ' skipped and do not move the walk. Val reads the leading number of a part, so "3"
                ' selects index 3 and text that is not a number selects index 0.
                If Trim(SessionState.Clean(parts.GetValue(index))) <> "" Then
                    ' An index past the end of a Nodes collection throws. The assignment then does
                    ' not happen, node keeps the last node reached, and the Catch ends the walk
                    ' there.
                    If node IsNot Nothing Then
                        node = node.Nodes(CInt(Val(parts.GetValue(index))))
                    Else
                        node = tgv_Taxonomy.Nodes(CInt(Val(parts.GetValue(index))))
                    End If
                End If
            Next
            ' The node is written only when neither argument equals the sentinel compared here,
            ' and only when the node reached carries nodeKey, so a stale path writes nothing.
            ' Calls that only look up a node leave its cells unchanged.
            If (contextType <> ManifestDataHolder.GetString2(372322)) And (cellValue <> ManifestDataHolder.GetString2(372322)) AndAlso node.Tag(ManifestKeyHolder.GetInt(582668)) = nodeKey Then

                ' contextType is compared with the two format settings converted by CStr, which
                ' are the values BuildXmlRows stores in each row's third slot. The date setting
                ' writes one cell and the number setting writes another. For example, contextType
                ' equal to CStr(DefaultNumberFormat) with cellValue "12" stores the Clean result
                ' of "12" in the number-format cell. Any other contextType writes nothing.
                If contextType = CStr(AppSettings.DefaultDateFormat) Then
                    node.Cells(ManifestKeyHolder.GetInt(582648)).Value = SessionState.Clean(cellValue)
                ElseIf contextType = CStr(AppSettings.DefaultNumberFormat) Then
                    node.Cells(ManifestKeyHolder.GetInt(582656)).Value = SessionState.Clean(cellValue)
                End If
            End If
        Catch exp As Exception
        End Try

        ' The Tag check is repeated outside the Try, so a node that was reached is still returned
        ' when the cell write failed. A walk that stopped early on the wrong node still yields
        ' Nothing.
        If node IsNot Nothing AndAlso node.Tag(ManifestKeyHolder.GetInt(582668)) = nodeKey Then
            Return node

        Else
            Return Nothing
        End If

    End Function
    ''' <summary>
    ''' Climbs from node through Parent until the cell at a key-holder index equals a fixed string.
    ''' At each step it appends a separator and a cell value when the parent's Tag item, read as a
    ''' number, matches more rows than a threshold in a ModelDataSet table. Values run from the
    ''' starting node upward, and each one is prefixed by the separator. The result is empty when
    ''' the starting node already holds the stop value. There is no Try here, so a failure while
    ''' climbing reaches the caller.
    ''' </summary>
    Private Function BuildNodePath(ByVal node As TreeGridNode) As String
        Dim path As String = ""
        Do Until node.Cells(ManifestKeyHolder.GetInt(582676)).Value = ManifestDataHolder.GetString2(76340)

            ' The filter is a fixed prefix joined to the number Val reads from the parent's Tag
            ' item. A Tag item of "15" gives the prefix followed by 15, and a Tag item that is not
            ' a number gives the prefix followed by 0.
            If ModelDataSet.Tables(ManifestDataHolder.GetString2(26277)).Select(ManifestDataHolder.GetString2(26326) & Val(node.Parent.Tag(ManifestKeyHolder.GetInt(582692)))).Length > ManifestKeyHolder.GetInt(582696) Then
                path = path & ManifestDataHolder.GetString2(12799) & node.Cells(ManifestKeyHolder.GetInt(582700)).Value
            End If
            ' The step upward comes after the test, so the node holding the stop value is never
            ' appended.
            node = node.Parent
        Loop
        Return path
    End Function
    ''' <summary>
    ''' Each Get*Field helper selects the rows whose filter is a fixed prefix joined to id, takes
    ''' the row at a key-holder index, reads one named column and returns it through
    ''' SessionState.Clean. The helpers differ only in that column and index key. Nothing is caught
    ''' here, so an id with too few matching rows throws to the caller.
    ''' </summary>
    Private Function GetPeriodField(ByVal id As Integer) As String
        Return SessionState.Clean(ModelDataSet.Tables(ManifestDataHolder.GetString2(26277)).Select(ManifestDataHolder.GetString2(46450) & id.ToString())(ManifestKeyHolder.GetInt(582704))(ManifestDataHolder.GetString2(395355)))
    End Function
    ''' <summary>
    ''' Every helper call runs its own Select, so reading several fields for one id filters the
    ''' table once per field.
    ''' </summary>
    Private Function GetStartField(ByVal id As Integer) As String
        Return SessionState.Clean(ModelDataSet.Tables(ManifestDataHolder.GetString2(26277)).Select(ManifestDataHolder.GetString2(46450) & id.ToString())(ManifestKeyHolder.GetInt(582708))(ManifestDataHolder.GetString2(395374)))
    End Function
    Private Function GetEndField(ByVal id As Integer) As String
        Return SessionState.Clean(ModelDataSet.Tables(ManifestDataHolder.GetString2(26277)).Select(ManifestDataHolder.GetString2(46450) & id.ToString())(ManifestKeyHolder.GetInt(582712))(ManifestDataHolder.GetString2(218176)))
    End Function
    Private Function GetNatureField(ByVal id As Integer) As String
        Return SessionState.Clean(ModelDataSet.Tables(ManifestDataHolder.GetString2(26277)).Select(ManifestDataHolder.GetString2(46450) & id.ToString())(ManifestKeyHolder.GetInt(582716))(ManifestDataHolder.GetString2(79519)))
    End Function
    Private Function GetTypeField(ByVal id As Integer) As String
        Return SessionState.Clean(ModelDataSet.Tables(ManifestDataHolder.GetString2(26277)).Select(ManifestDataHolder.GetString2(46450) & id.ToString())(ManifestKeyHolder.GetInt(582720))(ManifestDataHolder.GetString2(79502)))
    End Function
    Private Function GetTitleField(ByVal id As Integer) As String
        Return SessionState.Clean(ModelDataSet.Tables(ManifestDataHolder.GetString2(26277)).Select(ManifestDataHolder.GetString2(46450) & id.ToString())(ManifestKeyHolder.GetInt(582724))(ManifestDataHolder.GetString2(219576)))
    End Function
    Private Function GetNameField(ByVal id As Integer) As String
        Return SessionState.Clean(ModelDataSet.Tables(ManifestDataHolder.GetString2(26277)).Select(ManifestDataHolder.GetString2(46450) & id.ToString())(ManifestKeyHolder.GetInt(582728))(ManifestDataHolder.GetString2(128456)))
    End Function
    ''' <summary>
    ''' Like the other helpers, it filters on id, so the row it reads is the same one the other
    ''' helpers read for that id only when their index keys give the same value.
    ''' </summary>
    Private Function GetCodeField(ByVal id As Integer) As String
        Return SessionState.Clean(ModelDataSet.Tables(ManifestDataHolder.GetString2(26277)).Select(ManifestDataHolder.GetString2(46450) & id.ToString())(ManifestKeyHolder.GetInt(582732))(ManifestDataHolder.GetString2(28060)))

    End Function
    Private Function GetContextField(ByVal id As Integer) As String
        Return SessionState.Clean(ModelDataSet.Tables(ManifestDataHolder.GetString2(26277)).Select(ManifestDataHolder.GetString2(46450) & id.ToString())(ManifestKeyHolder.GetInt(582736))(ManifestDataHolder.GetString2(395395)))

    End Function
    ''' <summary>
    ''' The comment column is cleaned the same way as the other fields, so callers get the same
    ''' treatment for every column these helpers return.
    ''' </summary>
    Private Function GetCommentField(ByVal id As Integer) As String
        Return SessionState.Clean(ModelDataSet.Tables(ManifestDataHolder.GetString2(26277)).Select(ManifestDataHolder.GetString2(46450) & id.ToString())(ManifestKeyHolder.GetInt(582740))(ManifestDataHolder.GetString2(219702)))

    End Function

End Class
