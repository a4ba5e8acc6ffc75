' Collects the report-level settings on this form into a list of rows, puts those settings back
' into the form's controls from saved export data, and finds taxonomy tree nodes from stored index
' paths. BuildReportRows fills the shared fields GroupRows and CurrentRow with three-column rows:
' a key, a value and a format marker taken from AppSettings.DefaultDateFormat, DefaultNumberFormat
' or DefaultCurrencyFormat. RestoreDateControls reads a table in AppSettings.ExportData and
' filters it by each control's Tag plus the same marker, so the marker given to a control in one
' method must match the other. FindTaxonomyNode walks tgv_Taxonomy using paths held in
' NodeIndexPaths, and can also write a value into the node it finds. BuildNodePath and
' ReadEntryName build a key string from a node's ancestors and look up one name by id.
Imports App

Partial Public Class frm_GenerateXml2017
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Rebuilds GroupRows from scratch as an ArrayList of rows, each an ArrayList of key, value and
    ''' format marker. When nothing fails it always adds 23 rows in the same order: six fixed header
    ''' rows, five current-period rows, four more fixed rows, then eight rows for the other date and
    ''' text fields. Fields that are unchecked or blank still add a row, with an empty value, so
    ''' each row keeps its position in the list.
    ''' </summary>
    Private Sub BuildReportRows()
        ' Any exception is swallowed, so GroupRows then holds only the rows added before the
        ' failure and the caller gets no signal.
        Try
            Dim i As String = LoadReportSettings()
            ' Making a new list on each call stops rows from a previous call from piling up.
            GroupRows = New ArrayList
            ' A fresh ArrayList is made before each row because GroupRows keeps a reference to
            ' CurrentRow. Clearing and reusing the same list would change the rows already added.
            CurrentRow = New ArrayList
            Dim k As Integer = CurrentRow.Add(EntityName)
            Dim l As Integer = CurrentRow.Add(_entityName)
            ' The third column is a format marker, not data. RestoreDateControls filters on these
            ' same markers when it reads the values back, and FindTaxonomyNode compares its
            ' cnt_prev argument against normalized forms of the same settings.
            Dim m As Integer = CurrentRow.Add(AppSettings.DefaultDateFormat)
            Dim g As Integer = GroupRows.Add(CurrentRow)

            CurrentRow = New ArrayList
            Dim k1 As Integer = CurrentRow.Add(OwnerName)
            Dim l1 As Integer = CurrentRow.Add(ReportName)
            Dim m1 As Integer = CurrentRow.Add(AppSettings.DefaultDateFormat)
            Dim g1 As Integer = GroupRows.Add(CurrentRow)

            CurrentRow = New ArrayList
            Dim k2 As Integer = CurrentRow.Add(ReportDate)
            Dim l2 As Integer = CurrentRow.Add(ReportVersion)
            Dim m2 As Integer = CurrentRow.Add(AppSettings.DefaultDateFormat)
            Dim g2 As Integer = GroupRows.Add(CurrentRow)

            CurrentRow = New ArrayList
            Dim k22 As Integer = CurrentRow.Add(FilerNumber)
            Dim l22 As Integer = CurrentRow.Add(NatureOfReport)
            Dim m22 As Integer = CurrentRow.Add(AppSettings.DefaultDateFormat)
            Dim g22 As Integer = GroupRows.Add(CurrentRow)

            CurrentRow = New ArrayList
            Dim k21 As Integer = CurrentRow.Add(PeriodLabel)
            Dim l21 As Integer = CurrentRow.Add(PeriodCode)
            Dim m21 As Integer = CurrentRow.Add(AppSettings.DefaultDateFormat)
            Dim g21 As Integer = GroupRows.Add(CurrentRow)

            CurrentRow = New ArrayList
            Dim k23 As Integer = CurrentRow.Add(AuthorityCode)
            Dim l23 As Integer = CurrentRow.Add(ExtraCode)
            Dim m23 As Integer = CurrentRow.Add(AppSettings.DefaultDateFormat)
            Dim g23 As Integer = GroupRows.Add(CurrentRow)

            ' Both branches add a row keyed by the control's Tag. Only the value column differs:
            ' the formatted date when the picker is checked, otherwise an empty string.
            If dte_CStart.Checked Then
                CurrentRow = New ArrayList
                Dim k3 As Integer = CurrentRow.Add(dte_CStart.Tag)
                ' Under an English culture, a picker value of 5 March 2021 becomes "05-Mar-2021".
                ' The month abbreviation follows the current culture.
                Dim l3 As Integer = CurrentRow.Add(dte_CStart.Value.ToString("dd-MMM-yyyy"))
                Dim m4 As Integer = CurrentRow.Add(AppSettings.DefaultDateFormat)
                Dim g3 As Integer = GroupRows.Add(CurrentRow)
            Else
                CurrentRow = New ArrayList
                Dim k3 As Integer = CurrentRow.Add(dte_CStart.Tag)
                Dim l3 As Integer = CurrentRow.Add("")
                Dim m4 As Integer = CurrentRow.Add(AppSettings.DefaultDateFormat)
                Dim g3 As Integer = GroupRows.Add(CurrentRow)
            End If

            ' The current-period end date, checked or unchecked, always produces the row after the
            ' start-date row.
            If dte_CEnd.Checked Then
                CurrentRow = New ArrayList
                Dim k4 As Integer = CurrentRow.Add(dte_CEnd.Tag)
                Dim l4 As Integer = CurrentRow.Add(dte_CEnd.Value.ToString("dd-MMM-yyyy"))
                Dim m5 As Integer = CurrentRow.Add(AppSettings.DefaultDateFormat)
                Dim g4 As Integer = GroupRows.Add(CurrentRow)
            Else
                CurrentRow = New ArrayList
                Dim k4 As Integer = CurrentRow.Add(dte_CEnd.Tag)
                Dim l4 As Integer = CurrentRow.Add("")
                Dim m5 As Integer = CurrentRow.Add(AppSettings.DefaultDateFormat)
                Dim g4 As Integer = GroupRows.Add(CurrentRow)
            End If

            If dte_CMeetng.Checked Then
                CurrentRow = New ArrayList
                Dim k5 As Integer = CurrentRow.Add(dte_CMeetng.Tag)
                Dim l5 As Integer = CurrentRow.Add(dte_CMeetng.Value.ToString("dd-MMM-yyyy"))
                Dim m6 As Integer = CurrentRow.Add(AppSettings.DefaultDateFormat)
                Dim g5 As Integer = GroupRows.Add(CurrentRow)
            Else
                CurrentRow = New ArrayList
                Dim k5 As Integer = CurrentRow.Add(dte_CMeetng.Tag)
                Dim l5 As Integer = CurrentRow.Add("")
                Dim m6 As Integer = CurrentRow.Add(AppSettings.DefaultDateFormat)
                Dim g5 As Integer = GroupRows.Add(CurrentRow)
            End If

            ' Trim is used only for the emptiness test, so text made only of spaces counts as
            ' blank. A non-blank entry is stored untrimmed in the next branch.
            If Trim(txt_period.Text).Length > 0 Then
                CurrentRow = New ArrayList
                Dim k6 As Integer = CurrentRow.Add(txt_period.Tag)
                Dim l6 As Integer = CurrentRow.Add(txt_period.Text)
                Dim m7 As Integer = CurrentRow.Add(AppSettings.DefaultDateFormat)
                Dim g6 As Integer = GroupRows.Add(CurrentRow)
            Else
                CurrentRow = New ArrayList
                Dim k6 As Integer = CurrentRow.Add(txt_period.Tag)
                Dim l6 As Integer = CurrentRow.Add("")
                Dim m7 As Integer = CurrentRow.Add(AppSettings.DefaultDateFormat)
                Dim g6 As Integer = GroupRows.Add(CurrentRow)
            End If

            ' This row and the prior-period date rows below carry DefaultNumberFormat as their
            ' marker. RestoreDateControls filters txt_Py on the same marker, so changing one
            ' without the other stops the value from being restored.
            If Trim(txt_Py.Text).Length > 0 Then
                CurrentRow = New ArrayList
                Dim k7 As Integer = CurrentRow.Add(txt_Py.Tag)
                Dim l7 As Integer = CurrentRow.Add(txt_Py.Text)
                Dim m8 As Integer = CurrentRow.Add(AppSettings.DefaultNumberFormat)
                Dim g7 As Integer = GroupRows.Add(CurrentRow)
            Else
                CurrentRow = New ArrayList
                Dim k7 As Integer = CurrentRow.Add(txt_Py.Tag)
                Dim l7 As Integer = CurrentRow.Add("")
                Dim m8 As Integer = CurrentRow.Add(AppSettings.DefaultNumberFormat)
                Dim g7 As Integer = GroupRows.Add(CurrentRow)
            End If

            ' Copies the type-of-cash-flow value once, for use as the value column of the TaxId
            ' row further down.
            Dim typofcf As String = typofcashflow

            CurrentRow = New ArrayList
            ' Overwrites the shared PeriodCode field before this row is built. The earlier
            ' PeriodLabel row already holds the previous value, and any code that reads PeriodCode
            ' after this method sees the new one.
            PeriodCode = "RptPrdBsOrg"
            Dim k8 As Integer = CurrentRow.Add(PeriodLabel)
            Dim l8 As Integer = CurrentRow.Add(PeriodCode)
            Dim m9 As Integer = CurrentRow.Add(AppSettings.DefaultDateFormat)
            Dim g8 As Integer = GroupRows.Add(CurrentRow)

            CurrentRow = New ArrayList
            Dim k9 As Integer = CurrentRow.Add(TaxId)
            Dim l9 As Integer = CurrentRow.Add(typofcf)
            Dim m10 As Integer = CurrentRow.Add(AppSettings.DefaultDateFormat)
            Dim g9 As Integer = GroupRows.Add(CurrentRow)

            CurrentRow = New ArrayList
            Dim k10 As Integer = CurrentRow.Add(SubmissionKind)
            ' The value column of the SubmissionKind row is a fixed "INR" and does not depend on
            ' any control.
            Dim l10 As Integer = CurrentRow.Add("INR")
            Dim m11 As Integer = CurrentRow.Add(AppSettings.DefaultDateFormat)
            Dim g10 As Integer = GroupRows.Add(CurrentRow)

            CurrentRow = New ArrayList
            Dim k11 As Integer = CurrentRow.Add(ContactName)
            ' LoadReportSettings is called a second time here, and its result becomes the value
            ' column of the ContactName row. The result of the first call, kept in i, is not
            ' placed in any row.
            Dim l11 As Integer = CurrentRow.Add(LoadReportSettings())
            Dim m12 As Integer = CurrentRow.Add(AppSettings.DefaultDateFormat)
            Dim g11 As Integer = GroupRows.Add(CurrentRow)

            ' The prior-period start and end rows use DefaultNumberFormat, and the O rows that
            ' follow use DefaultCurrencyFormat. The markers tell these date rows apart, since they
            ' must match the filters used for the same controls in RestoreDateControls.
            If dte_PStart.Checked Then
                CurrentRow = New ArrayList
                Dim k12 As Integer = CurrentRow.Add(dte_PStart.Tag)
                Dim l12 As Integer = CurrentRow.Add(dte_PStart.Value.ToString("dd-MMM-yyyy"))
                Dim m13 As Integer = CurrentRow.Add(AppSettings.DefaultNumberFormat)
                Dim g12 As Integer = GroupRows.Add(CurrentRow)
            Else
                CurrentRow = New ArrayList
                Dim k12 As Integer = CurrentRow.Add(dte_PStart.Tag)
                Dim l12 As Integer = CurrentRow.Add("")
                Dim m13 As Integer = CurrentRow.Add(AppSettings.DefaultNumberFormat)
                Dim g12 As Integer = GroupRows.Add(CurrentRow)
            End If

            If dte_PEnd.Checked Then
                CurrentRow = New ArrayList
                Dim k16 As Integer = CurrentRow.Add(dte_PEnd.Tag)
                Dim l16 As Integer = CurrentRow.Add(dte_PEnd.Value.ToString("dd-MMM-yyyy"))
                Dim m17 As Integer = CurrentRow.Add(AppSettings.DefaultNumberFormat)
                Dim g16 As Integer = GroupRows.Add(CurrentRow)
            Else
                CurrentRow = New ArrayList
                Dim k16 As Integer = CurrentRow.Add(dte_PEnd.Tag)
                Dim l16 As Integer = CurrentRow.Add("")
                Dim m17 As Integer = CurrentRow.Add(AppSettings.DefaultNumberFormat)
                Dim g16 As Integer = GroupRows.Add(CurrentRow)
            End If

            If dte_OStart.Checked Then
                CurrentRow = New ArrayList
                Dim k17 As Integer = CurrentRow.Add(dte_OStart.Tag)
                Dim l17 As Integer = CurrentRow.Add(dte_OStart.Value.ToString("dd-MMM-yyyy"))
                Dim m18 As Integer = CurrentRow.Add(AppSettings.DefaultCurrencyFormat)
                Dim g17 As Integer = GroupRows.Add(CurrentRow)
            Else
                CurrentRow = New ArrayList
                Dim k17 As Integer = CurrentRow.Add(dte_OStart.Tag)
                Dim l17 As Integer = CurrentRow.Add("")
                Dim m18 As Integer = CurrentRow.Add(AppSettings.DefaultCurrencyFormat)
                Dim g17 As Integer = GroupRows.Add(CurrentRow)
            End If

            If dte_OEnd.Checked Then
                CurrentRow = New ArrayList
                Dim k18 As Integer = CurrentRow.Add(dte_OEnd.Tag)
                Dim l18 As Integer = CurrentRow.Add(dte_OEnd.Value.ToString("dd-MMM-yyyy"))
                Dim m19 As Integer = CurrentRow.Add(AppSettings.DefaultCurrencyFormat)
                Dim g18 As Integer = GroupRows.Add(CurrentRow)
            Else
                CurrentRow = New ArrayList
                Dim k18 As Integer = CurrentRow.Add(dte_OEnd.Tag)
                Dim l18 As Integer = CurrentRow.Add("")
                Dim m19 As Integer = CurrentRow.Add(AppSettings.DefaultCurrencyFormat)
                Dim g18 As Integer = GroupRows.Add(CurrentRow)
            End If

            If dte_PMeetng.Checked Then
                CurrentRow = New ArrayList
                Dim k19 As Integer = CurrentRow.Add(dte_PMeetng.Tag)
                Dim l19 As Integer = CurrentRow.Add(dte_PMeetng.Value.ToString("dd-MMM-yyyy"))
                Dim m20 As Integer = CurrentRow.Add(AppSettings.DefaultNumberFormat)
                Dim g19 As Integer = GroupRows.Add(CurrentRow)
            Else
                CurrentRow = New ArrayList
                Dim k19 As Integer = CurrentRow.Add(dte_PMeetng.Tag)
                Dim l19 As Integer = CurrentRow.Add("")
                Dim m20 As Integer = CurrentRow.Add(AppSettings.DefaultNumberFormat)
                Dim g19 As Integer = GroupRows.Add(CurrentRow)
            End If

            ' The Srn1 text row uses DefaultDateFormat even though it holds free text. That
            ' matches the filter RestoreDateControls uses for txt_Srn1.
            If Trim(txt_Srn1.Text).Length > 0 Then
                CurrentRow = New ArrayList
                Dim k13 As Integer = CurrentRow.Add(txt_Srn1.Tag)
                Dim l13 As Integer = CurrentRow.Add(txt_Srn1.Text)
                Dim m14 As Integer = CurrentRow.Add(AppSettings.DefaultDateFormat)
                Dim g13 As Integer = GroupRows.Add(CurrentRow)
            Else
                CurrentRow = New ArrayList
                Dim k13 As Integer = CurrentRow.Add(txt_Srn1.Tag)
                Dim l13 As Integer = CurrentRow.Add("")
                Dim m14 As Integer = CurrentRow.Add(AppSettings.DefaultDateFormat)
                Dim g13 As Integer = GroupRows.Add(CurrentRow)
            End If

            ' The closure end row is added before the closure start row, so any consumer that
            ' reads GroupRows by position sees them in that order.
            If dte_CClosureEnd.Checked Then
                CurrentRow = New ArrayList
                Dim k15 As Integer = CurrentRow.Add(dte_CClosureEnd.Tag)
                Dim l15 As Integer = CurrentRow.Add(dte_CClosureEnd.Value.ToString("dd-MMM-yyyy"))
                Dim m16 As Integer = CurrentRow.Add(AppSettings.DefaultDateFormat)
                Dim g15 As Integer = GroupRows.Add(CurrentRow)
            Else
                CurrentRow = New ArrayList
                Dim k15 As Integer = CurrentRow.Add(dte_CClosureEnd.Tag)
                Dim l15 As Integer = CurrentRow.Add("")
                Dim m16 As Integer = CurrentRow.Add(AppSettings.DefaultDateFormat)
                Dim g15 As Integer = GroupRows.Add(CurrentRow)
            End If

            If dte_CClosureStart.Checked Then
                CurrentRow = New ArrayList
                Dim k14 As Integer = CurrentRow.Add(dte_CClosureStart.Tag)
                Dim l14 As Integer = CurrentRow.Add(dte_CClosureStart.Value.ToString("dd-MMM-yyyy"))
                Dim m15 As Integer = CurrentRow.Add(AppSettings.DefaultDateFormat)
                Dim g14 As Integer = GroupRows.Add(CurrentRow)
            Else
                CurrentRow = New ArrayList
                Dim k14 As Integer = CurrentRow.Add(dte_CClosureStart.Tag)
                Dim l14 As Integer = CurrentRow.Add("")
                Dim m15 As Integer = CurrentRow.Add(AppSettings.DefaultDateFormat)
                Dim g14 As Integer = GroupRows.Add(CurrentRow)
            End If

        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Puts saved values back into the date pickers and text boxes. For each control it filters the
    ''' table named by ManifestDataHolder.GetString2(19827) on the control's Tag and its format
    ''' marker, and takes the value column of the first match. A picker with no matching row keeps
    ''' its current Checked state and value, while txt_Srn1 is explicitly cleared and disabled. The
    ''' controls are handled one after another inside one Try, so an exception stops every control
    ''' after the one that failed.
    ''' </summary>
    Private Sub RestoreDateControls()
        Try
            ' If ExportData has no such table, dttbl_ is Nothing and the Select below throws. The
            ' handler at the end then reports the error, and no control is changed.
            Dim dttbl_ As DataTable = AppSettings.ExportData.Tables(ManifestDataHolder.GetString2(19827))

            ' The filter is built as the prefix string, the control's Tag as text, a second fixed
            ' string, and the format marker. The marker must match the third column written for
            ' the same control in BuildReportRows.
            Dim a2 As String = ManifestDataHolder.GetString2(618984) & SessionState.ToStr(dte_CStart.Tag) & ManifestDataHolder.GetString2(42244) & AppSettings.DefaultDateFormat
            If (a2 Is Nothing) Then
                a2 = ""
            End If
            ' Checking Length first guarantees that the (0) index on the repeated Select that
            ' follows has a row to read.
            If dttbl_.Select(a2).Length > 0 Then
                dte_CStart.Checked = True
                ' Assigning Text on a DateTimePicker parses the string as a date. A stored value
                ' that does not parse throws, so the remaining controls in this method are
                ' skipped.
                dte_CStart.Text = SessionState.Clean(AppSettings.ExportData.Tables(ManifestDataHolder.GetString2(19827)).Select(If(ManifestDataHolder.GetString2(618984) & SessionState.ToStr(dte_CStart.Tag) & ManifestDataHolder.GetString2(42244) & AppSettings.DefaultDateFormat, ""))(0)(ManifestDataHolder.GetString2(19943)))
            End If
            If AppSettings.ExportData.Tables(ManifestDataHolder.GetString2(19827)).Select(If(ManifestDataHolder.GetString2(618984) & SessionState.ToStr(dte_CMeetng.Tag) & ManifestDataHolder.GetString2(42244) & AppSettings.DefaultDateFormat, "")).Length > 0 Then
                dte_CMeetng.Checked = True
                dte_CMeetng.Text = SessionState.Clean(AppSettings.ExportData.Tables(ManifestDataHolder.GetString2(19827)).Select(If(ManifestDataHolder.GetString2(618984) & SessionState.ToStr(dte_CMeetng.Tag) & ManifestDataHolder.GetString2(42244) & AppSettings.DefaultDateFormat, ""))(0)(ManifestDataHolder.GetString2(19943)))
            End If

            ' dte_PStart, dte_PEnd and dte_PMeetng are matched with DefaultNumberFormat, and
            ' dte_OStart and dte_OEnd with DefaultCurrencyFormat, exactly as BuildReportRows tags
            ' their rows.
            If AppSettings.ExportData.Tables(ManifestDataHolder.GetString2(19827)).Select(If(ManifestDataHolder.GetString2(618984) & SessionState.ToStr(dte_PStart.Tag) & ManifestDataHolder.GetString2(42244) & AppSettings.DefaultNumberFormat, "")).Length > 0 Then
                dte_PStart.Checked = True
                dte_PStart.Text = SessionState.Clean(AppSettings.ExportData.Tables(ManifestDataHolder.GetString2(19827)).Select(If(ManifestDataHolder.GetString2(618984) & SessionState.ToStr(dte_PStart.Tag) & ManifestDataHolder.GetString2(42244) & AppSettings.DefaultNumberFormat, ""))(0)(ManifestDataHolder.GetString2(19943)))
            End If
            If AppSettings.ExportData.Tables(ManifestDataHolder.GetString2(19827)).Select(If(ManifestDataHolder.GetString2(618984) & SessionState.ToStr(dte_PEnd.Tag) & ManifestDataHolder.GetString2(42244) & AppSettings.DefaultNumberFormat, "")).Length > 0 Then
                dte_PEnd.Checked = True
                dte_PEnd.Text = SessionState.Clean(AppSettings.ExportData.Tables(ManifestDataHolder.GetString2(19827)).Select(If(ManifestDataHolder.GetString2(618984) & SessionState.ToStr(dte_PEnd.Tag) & ManifestDataHolder.GetString2(42244) & AppSettings.DefaultNumberFormat, ""))(0)(ManifestDataHolder.GetString2(19943)))
            End If

            If AppSettings.ExportData.Tables(ManifestDataHolder.GetString2(19827)).Select(If(ManifestDataHolder.GetString2(618984) & SessionState.ToStr(dte_OStart.Tag) & ManifestDataHolder.GetString2(42244) & AppSettings.DefaultCurrencyFormat, "")).Length > 0 Then
                dte_OStart.Checked = True
                dte_OStart.Text = SessionState.Clean(AppSettings.ExportData.Tables(ManifestDataHolder.GetString2(19827)).Select(If(ManifestDataHolder.GetString2(618984) & SessionState.ToStr(dte_OStart.Tag) & ManifestDataHolder.GetString2(42244) & AppSettings.DefaultCurrencyFormat, ""))(0)(ManifestDataHolder.GetString2(19943)))
            End If
            If AppSettings.ExportData.Tables(ManifestDataHolder.GetString2(19827)).Select(If(ManifestDataHolder.GetString2(618984) & SessionState.ToStr(dte_OEnd.Tag) & ManifestDataHolder.GetString2(42244) & AppSettings.DefaultCurrencyFormat, "")).Length > 0 Then
                dte_OEnd.Checked = True
                dte_OEnd.Text = SessionState.Clean(AppSettings.ExportData.Tables(ManifestDataHolder.GetString2(19827)).Select(If(ManifestDataHolder.GetString2(618984) & SessionState.ToStr(dte_OEnd.Tag) & ManifestDataHolder.GetString2(42244) & AppSettings.DefaultCurrencyFormat, ""))(0)(ManifestDataHolder.GetString2(19943)))
            End If

            If AppSettings.ExportData.Tables(ManifestDataHolder.GetString2(19827)).Select(If(ManifestDataHolder.GetString2(618984) & SessionState.ToStr(dte_PMeetng.Tag) & ManifestDataHolder.GetString2(42244) & AppSettings.DefaultNumberFormat, "")).Length > 0 Then
                dte_PMeetng.Checked = True
                dte_PMeetng.Text = SessionState.Clean(AppSettings.ExportData.Tables(ManifestDataHolder.GetString2(19827)).Select(If(ManifestDataHolder.GetString2(618984) & SessionState.ToStr(dte_PMeetng.Tag) & ManifestDataHolder.GetString2(42244) & AppSettings.DefaultNumberFormat, ""))(0)(ManifestDataHolder.GetString2(19943)))
            End If

            ' dte_CEnd is restored here, after the prior-period and O pickers, not next to
            ' dte_CStart. A failure in any earlier picker therefore also leaves the current-period
            ' end date unrestored.
            If AppSettings.ExportData.Tables(ManifestDataHolder.GetString2(19827)).Select(If(ManifestDataHolder.GetString2(618984) & SessionState.ToStr(dte_CEnd.Tag) & ManifestDataHolder.GetString2(42244) & AppSettings.DefaultDateFormat, "")).Length > 0 Then
                dte_CEnd.Checked = True
                dte_CEnd.Text = SessionState.Clean(AppSettings.ExportData.Tables(ManifestDataHolder.GetString2(19827)).Select(If(ManifestDataHolder.GetString2(618984) & SessionState.ToStr(dte_CEnd.Tag) & ManifestDataHolder.GetString2(42244) & AppSettings.DefaultDateFormat, ""))(0)(ManifestDataHolder.GetString2(19943)))
            End If

            ' The text boxes only have their Text set. There is no Checked state to change, and a
            ' missing row leaves the existing text as it is.
            If AppSettings.ExportData.Tables(ManifestDataHolder.GetString2(19827)).Select(If(ManifestDataHolder.GetString2(618984) & SessionState.ToStr(txt_period.Tag) & ManifestDataHolder.GetString2(42244) & AppSettings.DefaultDateFormat, "")).Length > 0 Then
                txt_period.Text = SessionState.Clean(AppSettings.ExportData.Tables(ManifestDataHolder.GetString2(19827)).Select(If(ManifestDataHolder.GetString2(618984) & SessionState.ToStr(txt_period.Tag) & ManifestDataHolder.GetString2(42244) & AppSettings.DefaultDateFormat, ""))(0)(ManifestDataHolder.GetString2(19943)))
            End If

            If AppSettings.ExportData.Tables(ManifestDataHolder.GetString2(19827)).Select(If(ManifestDataHolder.GetString2(618984) & SessionState.ToStr(txt_Py.Tag) & ManifestDataHolder.GetString2(42244) & AppSettings.DefaultNumberFormat, "")).Length > 0 Then
                txt_Py.Text = SessionState.Clean(AppSettings.ExportData.Tables(ManifestDataHolder.GetString2(19827)).Select(If(ManifestDataHolder.GetString2(618984) & SessionState.ToStr(txt_Py.Tag) & ManifestDataHolder.GetString2(42244) & AppSettings.DefaultNumberFormat, ""))(0)(ManifestDataHolder.GetString2(19943)))
            End If

            ' txt_Srn1 is the only control whose state is reset when no saved row exists. A match
            ' fills it, ticks chk_srn and enables the box, so the checkbox and the box's enabled
            ' state follow whether a saved value was found.
            If AppSettings.ExportData.Tables(ManifestDataHolder.GetString2(19827)).Select(If(ManifestDataHolder.GetString2(618984) & SessionState.ToStr(txt_Srn1.Tag) & ManifestDataHolder.GetString2(42244) & AppSettings.DefaultDateFormat, "")).Length > 0 Then
                txt_Srn1.Text = SessionState.Clean(AppSettings.ExportData.Tables(ManifestDataHolder.GetString2(19827)).Select(If(ManifestDataHolder.GetString2(618984) & SessionState.ToStr(txt_Srn1.Tag) & ManifestDataHolder.GetString2(42244) & AppSettings.DefaultDateFormat, ""))(0)(ManifestDataHolder.GetString2(19943)))
                chk_srn.Checked = True
                txt_Srn1.Enabled = True
            Else
                ' With no saved value, the box is emptied and disabled and chk_srn is unticked,
                ' undoing any earlier state.
                txt_Srn1.Text = ""
                chk_srn.Checked = False
                txt_Srn1.Enabled = False
            End If

            If AppSettings.ExportData.Tables(ManifestDataHolder.GetString2(19827)).Select(If(ManifestDataHolder.GetString2(618984) & SessionState.ToStr(dte_CClosureStart.Tag) & ManifestDataHolder.GetString2(42244) & AppSettings.DefaultDateFormat, "")).Length > 0 Then
                dte_CClosureStart.Checked = True
                dte_CClosureStart.Text = SessionState.Clean(AppSettings.ExportData.Tables(ManifestDataHolder.GetString2(19827)).Select(If(ManifestDataHolder.GetString2(618984) & SessionState.ToStr(dte_CClosureStart.Tag) & ManifestDataHolder.GetString2(42244) & AppSettings.DefaultDateFormat, ""))(0)(ManifestDataHolder.GetString2(19943)))
            End If

            If AppSettings.ExportData.Tables(ManifestDataHolder.GetString2(19827)).Select(If(ManifestDataHolder.GetString2(618984) & SessionState.ToStr(dte_CClosureEnd.Tag) & ManifestDataHolder.GetString2(42244) & AppSettings.DefaultDateFormat, "")).Length > 0 Then
                dte_CClosureEnd.Checked = True
                dte_CClosureEnd.Text = SessionState.Clean(AppSettings.ExportData.Tables(ManifestDataHolder.GetString2(19827)).Select(If(ManifestDataHolder.GetString2(618984) & SessionState.ToStr(dte_CClosureEnd.Tag) & ManifestDataHolder.GetString2(42244) & AppSettings.DefaultDateFormat, ""))(0)(ManifestDataHolder.GetString2(19943)))
            End If

        Catch ex As Exception
            ' Unlike BuildReportRows, failures here are shown to the user, with the full exception
            ' text.
            SessionState.ShowError("Error while populating default fields" & vbCrLf & ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Finds a tgv_Taxonomy node from the index path stored under kytoFind in NodeIndexPaths. It
    ''' returns the node only when the node's key tag equals kytoFind, and Nothing otherwise. When
    ''' cnt_prev and cnt_current are both given, it also writes cnt_current into one cell of that
    ''' node, and cnt_prev chooses which cell. With the defaults of "-1", it only looks the node up.
    ''' </summary>
    Private Function FindTaxonomyNode(ByVal kytoFind As String, Optional ByVal cnt_current As String = "-1", Optional ByVal cnt_prev As String = "-1") As AdvancedDataGridView.TreeGridNode
        Dim nd As AdvancedDataGridView.TreeGridNode
        Dim Counter As Integer
        ' When no path is stored under the key, the lookup yields Nothing and the method returns
        ' Nothing without touching the tree.
        Dim keylst As String = CStr(NodeIndexPaths.Item(kytoFind))
        If keylst Is Nothing Then
            nd = Nothing
        Else
            ' The stored path is a list of child indexes split on the character code from
            ' ManifestKeyHolder.GetInt(554992).
            Dim imdId As Array = keylst.Split(New Char() {ChrW(ManifestKeyHolder.GetInt(554992))})
            Dim ndParent As AdvancedDataGridView.TreeGridNode = Nothing
            Try
                ' Segments are walked from last to first, so the path is stored leaf-first. For
                ' segments "3", "1", "0", the walk takes top-level node 0, then its child 1, then
                ' that child's child 3. An index out of range throws, the Catch swallows it, and
                ' ndParent stays at the last node reached.
                For Counter = imdId.Length - 1 To 0 Step -1
                    ' Empty or whitespace-only segments, such as one left by a trailing separator,
                    ' are skipped and do not move the walk.
                    If Trim(SessionState.Clean(imdId.GetValue(Counter))) <> "" Then
                        If Not ndParent Is Nothing Then
                            ' Val reads the leading number of the segment, and text that is not
                            ' numeric gives 0, which selects the first child.
                            ndParent = ndParent.Nodes(CInt(Val(imdId.GetValue(Counter))))
                        Else
                            ndParent = tgv_Taxonomy.Nodes(CInt(Val(imdId.GetValue(Counter))))
                        End If
                    End If
                Next
                ' The cell is written only when the node the path reached carries kytoFind as its
                ' key tag. When either argument equals the value from
                ' ManifestDataHolder.GetString2(372322), nothing is written.
                If cnt_prev <> ManifestDataHolder.GetString2(372322) And cnt_current <> ManifestDataHolder.GetString2(372322) AndAlso ndParent.Tag(ManifestKeyHolder.GetInt(555052)) = kytoFind Then
                    ' cnt_prev selects the target cell: the normalized date-format setting writes
                    ' cell 555032, and the normalized number-format setting writes cell 555040.
                    ' Any other value, including the default "-1", writes nothing. If every
                    ' segment was empty, ndParent is Nothing here, the tag access throws, and the
                    ' Catch skips the write.
                    If cnt_prev = TextConverter.Normalize(AppSettings.DefaultDateFormat) Then
                        ndParent.Cells(ManifestKeyHolder.GetInt(555032)).Value = SessionState.Clean(cnt_current)
                    ElseIf cnt_prev = TextConverter.Normalize(AppSettings.DefaultNumberFormat) Then
                        ndParent.Cells(ManifestKeyHolder.GetInt(555040)).Value = SessionState.Clean(cnt_current)
                    End If
                End If
            Catch ex As Exception
            End Try
            ' The key tag is checked again so that a stale path, which now reaches some other node
            ' or stopped early after an exception, gives Nothing rather than the wrong node.
            If ndParent IsNot Nothing AndAlso ndParent.Tag(ManifestKeyHolder.GetInt(555052)) = kytoFind Then
                nd = ndParent
            Else
                nd = Nothing
            End If
        End If
        Return nd
    End Function

    ''' <summary>
    ''' Builds a key string by walking from nd up through its ancestors. It stops at the first node,
    ''' nd itself included, whose cell 555060 equals ManifestDataHolder.GetString2(76340). There is
    ''' no Try, so a lookup failure goes to the caller.
    ''' </summary>
    Private Function BuildNodePath(ByVal nd As AdvancedDataGridView.TreeGridNode) As String
        Dim cellLink As String = ""
        ' If nd already carries the stop value, the loop body never runs and the result is "".
        Do Until nd.Cells(ManifestKeyHolder.GetInt(555060)).Value = ManifestDataHolder.GetString2(76340)
            Dim Dt As DataTable = AppSettings.ExportData.Tables(ManifestDataHolder.GetString2(26277))
            ' A node adds to the key only when the table named by GetString2(26277) has rows
            ' matching the filter built from the numeric value of its parent's tag 555076. Nodes
            ' that do not qualify are passed over but still climbed through.
            If Dt.Select(ManifestDataHolder.GetString2(26326) & Val(nd.Parent.Tag(ManifestKeyHolder.GetInt(555076)))).Length > 0 Then
                ' Segments are appended on the way up, so the key runs from leaf to root. If the
                ' leaf's cell holds "A" and its qualifying parent's cell holds "B", the result is
                ' "_A_B", with a leading underscore.
                cellLink = cellLink & "_" & nd.Cells(ManifestKeyHolder.GetInt(555084)).Value
            End If
            nd = nd.Parent
        Loop
        Return cellLink
    End Function

    ''' <summary>
    ''' Returns the name column of the first row in the table named by GetString2(20559) whose
    ''' filter matches entryId. For example, id 42 gives the filter prefix followed by "42". If no
    ''' row matches, indexing row 0 throws to the caller.
    ''' </summary>
    Private Function ReadEntryName(ByVal entryId As Integer) As String
        Return SessionState.Clean(AppSettings.ExportData.Tables(ManifestDataHolder.GetString2(20559)).Select(ManifestDataHolder.GetString2(46450) & entryId.ToString())(0)(ManifestDataHolder.GetString2(395355)))
    End Function

End Class
