' Turns the form's date pickers and text boxes into a list of tag, value and marker entries, fills
' the same controls back from stored rows, and finds taxonomy grid rows by index paths.
' BuildContextElements replaces SectionList and CurrentSection on every call and adds one
' three-item entry per field. ApplyStoredDates reads the tag and marker pairs back from a table in
' AppSettings.ExportData, so both methods must give each control the same marker. FindTaxonomyNode
' walks a stored path down from the grid's top level and can write one cell on the row it reaches.
' BuildNodePath walks a row's parents upward to build a path string, and ReadCode reads one column
' of a row chosen by code id.
Imports App

Partial Public Class frm_GenerateXmlNewCi
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Builds SectionList in a fixed order, one entry per field. Each entry is an ArrayList of
    ''' three items: the tag or control Tag first, then the value or an empty string, then a marker
    ''' (AppSettings.Original, Current or ElapsedSeconds). Consumers that index entries by position
    ''' depend on this order and layout. If an exception is thrown, the method stops at that field,
    ''' SectionList keeps the entries already added, and the Catch block does nothing.
    ''' </summary>
    Private Sub BuildContextElements()
        Try

            Dim reportInfo As String = LoadReportInfo()
            ' SectionList is a field, so each call replaces the list built by the previous call
            ' instead of adding to it. CurrentSection is reused only as a scratch reference for
            ' the entry being built.
            SectionList = New ArrayList
            CurrentSection = New ArrayList
            ' The entity name, scheme, report date, nature, period and meeting date entries come
            ' from form fields set elsewhere and are added without any check. An empty or Nothing
            ' field goes into its entry unchanged.
            CurrentSection.Add(EntityNameTag)
            CurrentSection.Add(EntityName)
            CurrentSection.Add(AppSettings.Original)
            SectionList.Add(CurrentSection)
            CurrentSection = New ArrayList
            CurrentSection.Add(EntitySchemeTag)
            CurrentSection.Add(EntityScheme)
            CurrentSection.Add(AppSettings.Original)
            SectionList.Add(CurrentSection)
            CurrentSection = New ArrayList
            CurrentSection.Add(ReportDateValue)
            CurrentSection.Add(ReportDateTag)
            CurrentSection.Add(AppSettings.Original)
            SectionList.Add(CurrentSection)
            CurrentSection = New ArrayList
            CurrentSection.Add(NatureTag)
            CurrentSection.Add(NatureOfReport)
            CurrentSection.Add(AppSettings.Original)
            SectionList.Add(CurrentSection)

            CurrentSection = New ArrayList
            CurrentSection.Add(PeriodTag)
            CurrentSection.Add(PeriodValue)
            CurrentSection.Add(AppSettings.Original)
            SectionList.Add(CurrentSection)

            CurrentSection = New ArrayList
            CurrentSection.Add(MeetingDateTag)
            CurrentSection.Add(MeetingDateValue)
            CurrentSection.Add(AppSettings.Original)
            SectionList.Add(CurrentSection)

            ' An unchecked picker still adds an entry with an empty value, so each picker always
            ' contributes exactly one entry whatever its state. ApplyStoredDates finds a stored
            ' value by Tag and marker, so a picker keeps the same marker in both methods.
            If dte_CStart.Checked Then
                CurrentSection = New ArrayList()
                CurrentSection.Add(dte_CStart.Tag)
                ' Every picker uses the same format string from ManifestDataHolder. A checked
                ' picker therefore always stores text in one layout, and ApplyStoredDates assigns
                ' that text back through the picker's Text property.
                CurrentSection.Add(dte_CStart.Value.ToString(ManifestDataHolder.GetString2(618963)))
                CurrentSection.Add(AppSettings.Original)
                SectionList.Add(CurrentSection)
            Else
                CurrentSection = New ArrayList()
                CurrentSection.Add(dte_CStart.Tag)
                CurrentSection.Add("")
                CurrentSection.Add(AppSettings.Original)
                SectionList.Add(CurrentSection)
            End If

            If dte_CEnd.Checked Then
                CurrentSection = New ArrayList()
                CurrentSection.Add(dte_CEnd.Tag)
                CurrentSection.Add(dte_CEnd.Value.ToString(ManifestDataHolder.GetString2(618963)))
                CurrentSection.Add(AppSettings.Original)
                SectionList.Add(CurrentSection)
            Else
                CurrentSection = New ArrayList()
                CurrentSection.Add(dte_CEnd.Tag)
                CurrentSection.Add("")
                CurrentSection.Add(AppSettings.Original)
                SectionList.Add(CurrentSection)
            End If

            If dte_CMeetng.Checked Then
                CurrentSection = New ArrayList()
                CurrentSection.Add(dte_CMeetng.Tag)
                CurrentSection.Add(dte_CMeetng.Value.ToString(ManifestDataHolder.GetString2(618963)))
                CurrentSection.Add(AppSettings.Original)
                SectionList.Add(CurrentSection)
            Else
                CurrentSection = New ArrayList()
                CurrentSection.Add(dte_CMeetng.Tag)
                CurrentSection.Add("")
                CurrentSection.Add(AppSettings.Original)
                SectionList.Add(CurrentSection)
            End If

            ' The text is kept only when its length is greater than a threshold from EnumLookup;
            ' otherwise the entry stores an empty string. A box at or under the threshold gives
            ' the same entry as an empty box.
            If txt_period.Text.ToString().Length > EnumLookup.GetInt(569048) Then

                CurrentSection = New ArrayList()
                CurrentSection.Add(txt_period.Tag)
                CurrentSection.Add(txt_period.Text)
                CurrentSection.Add(AppSettings.Original)
                SectionList.Add(CurrentSection)

            Else
                CurrentSection = New ArrayList()
                CurrentSection.Add(txt_period.Tag)
                CurrentSection.Add("")
                CurrentSection.Add(AppSettings.Original)
                SectionList.Add(CurrentSection)

            End If
            ' This is the first text field tagged with AppSettings.Current instead of Original.
            ' ApplyStoredDates looks txt_Py up under Current as well.
            If txt_Py.Text.ToString().Length > EnumLookup.GetInt(569052) Then

                CurrentSection = New ArrayList()
                CurrentSection.Add(txt_Py.Tag)
                CurrentSection.Add(txt_Py.Text)
                CurrentSection.Add(AppSettings.Current)
                SectionList.Add(CurrentSection)

            Else
                CurrentSection = New ArrayList()
                CurrentSection.Add(txt_Py.Tag)
                CurrentSection.Add("")
                CurrentSection.Add(AppSettings.Current)
                SectionList.Add(CurrentSection)

            End If


            Dim cashFlowType As String = typofcashflow


            ' PeriodValue is a form field, so this assignment changes it for later code. The
            ' period entry added earlier in this call used the old value. On the next call, that
            ' earlier entry uses the value set here, and both period entries then hold the same
            ' value.
            CurrentSection = New ArrayList
            PeriodValue = ManifestDataHolder.GetString2(616438)
            CurrentSection.Add(PeriodTag)
            CurrentSection.Add(PeriodValue)
            CurrentSection.Add(AppSettings.Original)
            SectionList.Add(CurrentSection)

            CurrentSection = New ArrayList
            CurrentSection.Add(TypeTag)
            CurrentSection.Add(cashFlowType)
            CurrentSection.Add(AppSettings.Original)
            SectionList.Add(CurrentSection)

            CurrentSection = New ArrayList
            CurrentSection.Add(CashFlowTypeTag)
            CurrentSection.Add(ManifestDataHolder.GetString2(317176))
            CurrentSection.Add(AppSettings.Original)
            SectionList.Add(CurrentSection)

            ' LoadReportInfo is called here for the record id entry. The id is read at the time
            ' the list is built, not kept from an earlier call.
            CurrentSection = New ArrayList
            CurrentSection.Add(RecordIdTag)
            CurrentSection.Add(LoadReportInfo())
            CurrentSection.Add(AppSettings.Original)
            SectionList.Add(CurrentSection)

            ' The P pickers and dte_PMeetng are tagged with AppSettings.Current, while the C
            ' pickers use Original. ApplyStoredDates searches each control under the same marker
            ' used here.
            If dte_PStart.Checked Then
                CurrentSection = New ArrayList()
                CurrentSection.Add(dte_PStart.Tag)
                CurrentSection.Add(dte_PStart.Value.ToString(ManifestDataHolder.GetString2(618963)))
                CurrentSection.Add(AppSettings.Current)
                SectionList.Add(CurrentSection)
            Else
                CurrentSection = New ArrayList()
                CurrentSection.Add(dte_PStart.Tag)
                CurrentSection.Add("")
                CurrentSection.Add(AppSettings.Current)
                SectionList.Add(CurrentSection)
            End If

            If dte_PEnd.Checked Then
                CurrentSection = New ArrayList()
                CurrentSection.Add(dte_PEnd.Tag)
                CurrentSection.Add(dte_PEnd.Value.ToString(ManifestDataHolder.GetString2(618963)))
                CurrentSection.Add(AppSettings.Current)
                SectionList.Add(CurrentSection)
            Else
                CurrentSection = New ArrayList()
                CurrentSection.Add(dte_PEnd.Tag)
                CurrentSection.Add("")
                CurrentSection.Add(AppSettings.Current)
                SectionList.Add(CurrentSection)
            End If

            ' The O pickers use AppSettings.ElapsedSeconds as their marker. ApplyStoredDates reads
            ' them back under that same marker.
            If dte_OStart.Checked Then
                CurrentSection = New ArrayList()
                CurrentSection.Add(dte_OStart.Tag)
                CurrentSection.Add(dte_OStart.Value.ToString(ManifestDataHolder.GetString2(618963)))
                CurrentSection.Add(AppSettings.ElapsedSeconds)
                SectionList.Add(CurrentSection)
            Else
                CurrentSection = New ArrayList()
                CurrentSection.Add(dte_OStart.Tag)
                CurrentSection.Add("")
                CurrentSection.Add(AppSettings.ElapsedSeconds)
                SectionList.Add(CurrentSection)
            End If
            If dte_OEnd.Checked Then
                CurrentSection = New ArrayList()
                CurrentSection.Add(dte_OEnd.Tag)
                CurrentSection.Add(dte_OEnd.Value.ToString(ManifestDataHolder.GetString2(618963)))
                CurrentSection.Add(AppSettings.ElapsedSeconds)
                SectionList.Add(CurrentSection)
            Else
                CurrentSection = New ArrayList()
                CurrentSection.Add(dte_OEnd.Tag)
                CurrentSection.Add("")
                CurrentSection.Add(AppSettings.ElapsedSeconds)
                SectionList.Add(CurrentSection)
            End If
            If dte_PMeetng.Checked Then
                CurrentSection = New ArrayList()
                CurrentSection.Add(dte_PMeetng.Tag)
                CurrentSection.Add(dte_PMeetng.Value.ToString(ManifestDataHolder.GetString2(618963)))
                CurrentSection.Add(AppSettings.Current)
                SectionList.Add(CurrentSection)
            Else
                CurrentSection = New ArrayList()
                CurrentSection.Add(dte_PMeetng.Tag)
                CurrentSection.Add("")
                CurrentSection.Add(AppSettings.Current)
                SectionList.Add(CurrentSection)
            End If

            ' txt_Srn1 is included whether or not chk_srn is ticked. The length threshold alone
            ' decides whether its text or an empty string goes into the entry.
            If txt_Srn1.Text.ToString().Length > EnumLookup.GetInt(569056) Then

                CurrentSection = New ArrayList()
                CurrentSection.Add(txt_Srn1.Tag)
                CurrentSection.Add(txt_Srn1.Text)
                CurrentSection.Add(AppSettings.Original)
                SectionList.Add(CurrentSection)

            Else
                CurrentSection = New ArrayList()
                CurrentSection.Add(txt_Srn1.Tag)
                CurrentSection.Add("")
                CurrentSection.Add(AppSettings.Original)
                SectionList.Add(CurrentSection)

            End If

            ' The closure end entry is added before the closure start entry. Code that reads
            ' SectionList by position sees them in this order.
            If dte_CClosureEnd.Checked Then
                CurrentSection = New ArrayList()
                CurrentSection.Add(dte_CClosureEnd.Tag)
                CurrentSection.Add(dte_CClosureEnd.Value.ToString(ManifestDataHolder.GetString2(618963)))
                CurrentSection.Add(AppSettings.Original)
                SectionList.Add(CurrentSection)
            Else
                CurrentSection = New ArrayList()
                CurrentSection.Add(dte_CClosureEnd.Tag)
                CurrentSection.Add("")
                CurrentSection.Add(AppSettings.Original)
                SectionList.Add(CurrentSection)
            End If
            If dte_CClosureStart.Checked Then
                CurrentSection = New ArrayList()
                CurrentSection.Add(dte_CClosureStart.Tag)
                CurrentSection.Add(dte_CClosureStart.Value.ToString(ManifestDataHolder.GetString2(618963)))
                CurrentSection.Add(AppSettings.Original)
                SectionList.Add(CurrentSection)
            Else
                CurrentSection = New ArrayList()
                CurrentSection.Add(dte_CClosureStart.Tag)
                CurrentSection.Add("")
                CurrentSection.Add(AppSettings.Original)
                SectionList.Add(CurrentSection)
            End If

        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Restores controls from the stored-values table in AppSettings.ExportData. For each control,
    ''' the filter joins a prefix, the control's Tag and the control's marker, and a row is used
    ''' only when the number of matches is above an EnumLookup threshold. Controls with no match
    ''' keep their current state, except txt_Srn1, which is always reset. Any exception stops the
    ''' restore at that control and is shown through SessionState.ShowError.
    ''' </summary>
    Private Sub ApplyStoredDates()
        Try

            ' storedValues is used only for the first check. Every later lookup reads the same
            ' table again through AppSettings.ExportData, so both paths reach the same data.
            Dim storedValues As DataTable = AppSettings.ExportData.Tables(ManifestDataHolder.GetString2(19827))
            Dim filter As String = ManifestDataHolder.GetString2(618984) & SessionState.ToStr(dte_CStart.Tag) & ManifestDataHolder.GetString2(42244) & AppSettings.Original
            If filter Is Nothing Then
                filter = ""
            End If
            ' The same filter string is built twice for each control, once to count the matches
            ' and once to read a row. The control's Tag and marker must not change between the two
            ' calls, or the row read can differ from the one counted.
            If storedValues.Select(filter).Length > EnumLookup.GetInt(569060) Then
                ' Checked is set from an EnumLookup value before Text is assigned. The picker is
                ' put into that state first and is then given the stored text.
                dte_CStart.Checked = CBool(EnumLookup.GetInt(569064))
                ' The value comes from a fixed column of the matched row at an EnumLookup index
                ' and is passed through SessionState.Clean. The DateTimePicker then parses this
                ' text, so the stored text must be a date the picker accepts. Text it cannot parse
                ' throws, and the Catch below shows the error.
                dte_CStart.Text = SessionState.Clean(AppSettings.ExportData.Tables(ManifestDataHolder.GetString2(19827)).Select(If(ManifestDataHolder.GetString2(618984) & SessionState.ToStr(dte_CStart.Tag) & ManifestDataHolder.GetString2(42244) & AppSettings.Original, ""))(EnumLookup.GetInt(569068))(ManifestDataHolder.GetString2(19943)))
            End If
            If AppSettings.ExportData.Tables(ManifestDataHolder.GetString2(19827)).Select(If(ManifestDataHolder.GetString2(618984) & SessionState.ToStr(dte_CMeetng.Tag) & ManifestDataHolder.GetString2(42244) & AppSettings.Original, "")).Length > EnumLookup.GetInt(569072) Then
                dte_CMeetng.Checked = CBool(EnumLookup.GetInt(569076))
                dte_CMeetng.Text = SessionState.Clean(AppSettings.ExportData.Tables(ManifestDataHolder.GetString2(19827)).Select(If(ManifestDataHolder.GetString2(618984) & SessionState.ToStr(dte_CMeetng.Tag) & ManifestDataHolder.GetString2(42244) & AppSettings.Original, ""))(EnumLookup.GetInt(569080))(ManifestDataHolder.GetString2(19943)))
            End If
            If AppSettings.ExportData.Tables(ManifestDataHolder.GetString2(19827)).Select(If(ManifestDataHolder.GetString2(618984) & SessionState.ToStr(dte_PStart.Tag) & ManifestDataHolder.GetString2(42244) & AppSettings.Current, "")).Length > EnumLookup.GetInt(569084) Then
                dte_PStart.Checked = CBool(EnumLookup.GetInt(569088))
                dte_PStart.Text = SessionState.Clean(AppSettings.ExportData.Tables(ManifestDataHolder.GetString2(19827)).Select(If(ManifestDataHolder.GetString2(618984) & SessionState.ToStr(dte_PStart.Tag) & ManifestDataHolder.GetString2(42244) & AppSettings.Current, ""))(EnumLookup.GetInt(569092))(ManifestDataHolder.GetString2(19943)))
            End If
            If AppSettings.ExportData.Tables(ManifestDataHolder.GetString2(19827)).Select(If(ManifestDataHolder.GetString2(618984) & SessionState.ToStr(dte_PEnd.Tag) & ManifestDataHolder.GetString2(42244) & AppSettings.Current, "")).Length > EnumLookup.GetInt(569096) Then
                dte_PEnd.Checked = CBool(EnumLookup.GetInt(569100))
                dte_PEnd.Text = SessionState.Clean(AppSettings.ExportData.Tables(ManifestDataHolder.GetString2(19827)).Select(If(ManifestDataHolder.GetString2(618984) & SessionState.ToStr(dte_PEnd.Tag) & ManifestDataHolder.GetString2(42244) & AppSettings.Current, ""))(EnumLookup.GetInt(569104))(ManifestDataHolder.GetString2(19943)))
            End If
            If AppSettings.ExportData.Tables(ManifestDataHolder.GetString2(19827)).Select(If(ManifestDataHolder.GetString2(618984) & SessionState.ToStr(dte_OStart.Tag) & ManifestDataHolder.GetString2(42244) & AppSettings.ElapsedSeconds, "")).Length > EnumLookup.GetInt(569108) Then
                dte_OStart.Checked = CBool(EnumLookup.GetInt(569112))
                dte_OStart.Text = SessionState.Clean(AppSettings.ExportData.Tables(ManifestDataHolder.GetString2(19827)).Select(If(ManifestDataHolder.GetString2(618984) & SessionState.ToStr(dte_OStart.Tag) & ManifestDataHolder.GetString2(42244) & AppSettings.ElapsedSeconds, ""))(EnumLookup.GetInt(569116))(ManifestDataHolder.GetString2(19943)))
            End If
            If AppSettings.ExportData.Tables(ManifestDataHolder.GetString2(19827)).Select(If(ManifestDataHolder.GetString2(618984) & SessionState.ToStr(dte_OEnd.Tag) & ManifestDataHolder.GetString2(42244) & AppSettings.ElapsedSeconds, "")).Length > EnumLookup.GetInt(569120) Then
                dte_OEnd.Checked = CBool(EnumLookup.GetInt(569124))
                dte_OEnd.Text = SessionState.Clean(AppSettings.ExportData.Tables(ManifestDataHolder.GetString2(19827)).Select(If(ManifestDataHolder.GetString2(618984) & SessionState.ToStr(dte_OEnd.Tag) & ManifestDataHolder.GetString2(42244) & AppSettings.ElapsedSeconds, ""))(EnumLookup.GetInt(569128))(ManifestDataHolder.GetString2(19943)))
            End If
            If AppSettings.ExportData.Tables(ManifestDataHolder.GetString2(19827)).Select(If(ManifestDataHolder.GetString2(618984) & SessionState.ToStr(dte_PMeetng.Tag) & ManifestDataHolder.GetString2(42244) & AppSettings.Current, "")).Length > EnumLookup.GetInt(569132) Then
                dte_PMeetng.Checked = CBool(EnumLookup.GetInt(569136))
                dte_PMeetng.Text = SessionState.Clean(AppSettings.ExportData.Tables(ManifestDataHolder.GetString2(19827)).Select(If(ManifestDataHolder.GetString2(618984) & SessionState.ToStr(dte_PMeetng.Tag) & ManifestDataHolder.GetString2(42244) & AppSettings.Current, ""))(EnumLookup.GetInt(569140))(ManifestDataHolder.GetString2(19943)))
            End If
            If AppSettings.ExportData.Tables(ManifestDataHolder.GetString2(19827)).Select(If(ManifestDataHolder.GetString2(618984) & SessionState.ToStr(dte_CEnd.Tag) & ManifestDataHolder.GetString2(42244) & AppSettings.Original, "")).Length > EnumLookup.GetInt(569144) Then
                dte_CEnd.Checked = CBool(EnumLookup.GetInt(569148))
                dte_CEnd.Text = SessionState.Clean(AppSettings.ExportData.Tables(ManifestDataHolder.GetString2(19827)).Select(If(ManifestDataHolder.GetString2(618984) & SessionState.ToStr(dte_CEnd.Tag) & ManifestDataHolder.GetString2(42244) & AppSettings.Original, ""))(EnumLookup.GetInt(569152))(ManifestDataHolder.GetString2(19943)))
            End If

            ' The text boxes get the cleaned stored text directly, and no Checked state is
            ' involved. A control with no stored row keeps the text it already had.
            If AppSettings.ExportData.Tables(ManifestDataHolder.GetString2(19827)).Select(If(ManifestDataHolder.GetString2(618984) & SessionState.ToStr(txt_period.Tag) & ManifestDataHolder.GetString2(42244) & AppSettings.Original, "")).Length > EnumLookup.GetInt(569156) Then
                txt_period.Text = SessionState.Clean(AppSettings.ExportData.Tables(ManifestDataHolder.GetString2(19827)).Select(If(ManifestDataHolder.GetString2(618984) & SessionState.ToStr(txt_period.Tag) & ManifestDataHolder.GetString2(42244) & AppSettings.Original, ""))(EnumLookup.GetInt(569160))(ManifestDataHolder.GetString2(19943)))
            End If
            If AppSettings.ExportData.Tables(ManifestDataHolder.GetString2(19827)).Select(If(ManifestDataHolder.GetString2(618984) & SessionState.ToStr(txt_Py.Tag) & ManifestDataHolder.GetString2(42244) & AppSettings.Current, "")).Length > EnumLookup.GetInt(569164) Then
                txt_Py.Text = SessionState.Clean(AppSettings.ExportData.Tables(ManifestDataHolder.GetString2(19827)).Select(If(ManifestDataHolder.GetString2(618984) & SessionState.ToStr(txt_Py.Tag) & ManifestDataHolder.GetString2(42244) & AppSettings.Current, ""))(EnumLookup.GetInt(569168))(ManifestDataHolder.GetString2(19943)))
            End If

            ' The serial field is the only control that is also reset when no row matches. It is
            ' cleared, and chk_srn and txt_Srn1.Enabled are set from their own EnumLookup values,
            ' so the checkbox and the box stay in step with whether a value was restored.
            If AppSettings.ExportData.Tables(ManifestDataHolder.GetString2(19827)).Select(If(ManifestDataHolder.GetString2(618984) & SessionState.ToStr(txt_Srn1.Tag) & ManifestDataHolder.GetString2(42244) & AppSettings.Original, "")).Length > EnumLookup.GetInt(569172) Then
                txt_Srn1.Text = SessionState.Clean(AppSettings.ExportData.Tables(ManifestDataHolder.GetString2(19827)).Select(If(ManifestDataHolder.GetString2(618984) & SessionState.ToStr(txt_Srn1.Tag) & ManifestDataHolder.GetString2(42244) & AppSettings.Original, ""))(EnumLookup.GetInt(569176))(ManifestDataHolder.GetString2(19943)))
                chk_srn.Checked = CBool(EnumLookup.GetInt(569180))
                txt_Srn1.Enabled = CBool(EnumLookup.GetInt(569184))
            Else
                txt_Srn1.Text = ""
                chk_srn.Checked = CBool(EnumLookup.GetInt(569188))
                txt_Srn1.Enabled = CBool(EnumLookup.GetInt(569192))
            End If

            If AppSettings.ExportData.Tables(ManifestDataHolder.GetString2(19827)).Select(If(ManifestDataHolder.GetString2(618984) & SessionState.ToStr(dte_CClosureStart.Tag) & ManifestDataHolder.GetString2(42244) & AppSettings.Original, "")).Length > EnumLookup.GetInt(569196) Then
                dte_CClosureStart.Checked = CBool(EnumLookup.GetInt(569200))
                dte_CClosureStart.Text = SessionState.Clean(AppSettings.ExportData.Tables(ManifestDataHolder.GetString2(19827)).Select(If(ManifestDataHolder.GetString2(618984) & SessionState.ToStr(dte_CClosureStart.Tag) & ManifestDataHolder.GetString2(42244) & AppSettings.Original, ""))(EnumLookup.GetInt(569204))(ManifestDataHolder.GetString2(19943)))
            End If
            If AppSettings.ExportData.Tables(ManifestDataHolder.GetString2(19827)).Select(If(ManifestDataHolder.GetString2(618984) & SessionState.ToStr(dte_CClosureEnd.Tag) & ManifestDataHolder.GetString2(42244) & AppSettings.Original, "")).Length > EnumLookup.GetInt(569208) Then
                dte_CClosureEnd.Checked = CBool(EnumLookup.GetInt(569212))
                dte_CClosureEnd.Text = SessionState.Clean(AppSettings.ExportData.Tables(ManifestDataHolder.GetString2(19827)).Select(If(ManifestDataHolder.GetString2(618984) & SessionState.ToStr(dte_CClosureEnd.Tag) & ManifestDataHolder.GetString2(42244) & AppSettings.Original, ""))(EnumLookup.GetInt(569216))(ManifestDataHolder.GetString2(19943)))
            End If

        Catch ex As Exception
            ' The error text is a prefix from ManifestDataHolder followed by the exception
            ' message. Controls before the failing one keep the values already restored.
            SessionState.ShowError(ManifestDataHolder.GetString2(627245) & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Returns the taxonomy grid row reached by the path stored for key, or Nothing. It returns
    ''' Nothing when no path is stored, when the walk fails, or when the row reached has a different
    ''' key in its key column. Passing both optional arguments can also set the row's Original or
    ''' Current value column, under the rules in the comment further down.
    ''' </summary>
    Private Function FindTaxonomyNode(ByVal key As String, Optional ByVal cellValue As String = "-1", Optional ByVal contextType As String = "-1") As AdvancedDataGridView.TreeGridNode
        Dim foundNode As AdvancedDataGridView.TreeGridNode
        ' PathByParentKey must return a stored path for key. When it returns Nothing, no grid
        ' lookup is done and the function returns Nothing at once.
        Dim pathValue As String = CStr(PathByParentKey(key))
        If pathValue Is Nothing Then
            foundNode = Nothing
        Else
            ' The separator character comes from EnumLookup. Every non-empty part must be a
            ' number, because each one is converted through CDbl to an Integer node index.
            Dim parts As Array = pathValue.Split(ChrW(EnumLookup.GetInt(569228)))
            Dim currentNode As AdvancedDataGridView.TreeGridNode = Nothing
            Try
                ' The first non-empty part visited indexes tgv_Taxonomy.Nodes and each later part
                ' a child of the node already reached, so the loop bounds must visit parts from
                ' the root end to the leaf end. For parts that are empty, 4 and 1, visited root
                ' first, the walk takes top-level node 1 and then its child 4.
                For partIndex As Integer = parts.Length - EnumLookup.GetInt(569232) To EnumLookup.GetInt(569244) Step EnumLookup.GetInt(569240)
                    ' Empty parts are skipped and do not move the walk, such as the one a leading
                    ' separator leaves when the path is split.
                    If SessionState.Clean(parts.GetValue(partIndex)).ToString() <> "" Then
                        If currentNode IsNot Nothing Then
                            ' An index outside the child list throws, and the Catch below ends the
                            ' walk. currentNode keeps the last node reached, and the key check
                            ' after the loop then decides whether it is returned.
                            currentNode = currentNode.Nodes(CInt(CDbl(parts.GetValue(partIndex))))
                        Else
                            ' currentNode is Nothing only before the first non-empty part, so this
                            ' branch runs at most once per call.
                            currentNode = tgv_Taxonomy.Nodes(CInt(CDbl(parts.GetValue(partIndex))))
                        End If
                    End If
                Next
                ' The write happens only when neither optional argument equals the sentinel and
                ' the row reached carries key, so a stale path writes nothing. Markers other than
                ' Original and Current write nothing.
                If contextType <> ManifestDataHolder.GetString2(372322) And cellValue <> ManifestDataHolder.GetString2(372322) AndAlso NodeAccessor.GetCells(currentNode)(EnumLookup.GetInt(569288)) = key Then
                    If contextType = CStr(AppSettings.Original) Then
                        currentNode.Cells(EnumLookup.GetInt(569268)).Value = SessionState.Clean(cellValue)
                    ElseIf contextType = CStr(AppSettings.Current) Then
                        currentNode.Cells(EnumLookup.GetInt(569276)).Value = SessionState.Clean(cellValue)
                    End If
                End If
            Catch ex As Exception
            End Try
            ' A path that now leads to a different row returns Nothing; the write above made the
            ' same check, so that row is left unchanged.
            If currentNode IsNot Nothing AndAlso NodeAccessor.GetCells(currentNode)(EnumLookup.GetInt(569288)) = key Then
                foundNode = currentNode
            Else
                foundNode = Nothing
            End If
        End If
        ' Callers must handle a Nothing result. The optional arguments may still have written
        ' nothing even when a row is returned.
        Return foundNode
    End Function

    ''' <summary>
    ''' Builds a path string by walking from node up through its parents. The walk stops at the
    ''' first node whose checked cell equals a value from ManifestDataHolder, so that node adds
    ''' nothing to the path. Some ancestor must carry that value; otherwise the walk reaches a node
    ''' with no parent and fails.
    ''' </summary>
    Private Function BuildNodePath(ByVal node As AdvancedDataGridView.TreeGridNode) As String
        Dim path As String = ""
        Do Until node.Cells(EnumLookup.GetInt(569296)).Value = ManifestDataHolder.GetString2(76340)
            ' A node is included only when the table in AppSettings.ExportData has a row matching
            ' its parent's id cell, converted with CDbl. A non-numeric parent cell throws, and
            ' there is no Catch here, so the exception reaches the caller.
            If AppSettings.ExportData.Tables(ManifestDataHolder.GetString2(26277)).Select(ManifestDataHolder.GetString2(26326) & CDbl(NodeAccessor.GetCells(node.Parent)(EnumLookup.GetInt(569312)))).Length > EnumLookup.GetInt(569316) Then
                ' Each included node adds a separator and then its cell value to the end of the
                ' string, so the result runs from leaf to root. For a node holding 2 under a
                ' parent holding 5, both included, the result is separator, 2, separator, 5, and
                ' it starts with a separator.
                path = path & ManifestDataHolder.GetString2(12799) & node.Cells(EnumLookup.GetInt(569320)).Value
            End If
            ' Moving to the parent after the check means the next loop test looks at the parent's
            ' marker cell. The node the walk started from is never compared against the marker.
            node = node.Parent
        Loop
        Return path
    End Function

    ''' <summary>
    ''' Returns one column, cleaned through SessionState.Clean, from the row chosen by codeId in a
    ''' table of AppSettings.ExportData. The row is taken from the matches at an EnumLookup index.
    ''' If codeId matches too few rows, the index throws and the exception reaches the caller.
    ''' </summary>
    Private Function ReadCode(ByVal codeId As Integer) As String
        Return SessionState.Clean(AppSettings.ExportData.Tables(ManifestDataHolder.GetString2(26277)).Select(ManifestDataHolder.GetString2(46450) & codeId.ToString())(EnumLookup.GetInt(569324))(ManifestDataHolder.GetString2(395355)))
    End Function

End Class
