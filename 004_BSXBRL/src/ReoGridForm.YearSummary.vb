' Computes the comparison figures shown in the summary panel and provides small code lookups for
' the grid form. RefreshSummary turns the cmb_Year choice into a year key and takes one of two
' paths. In view mode 1 it compares the second pending item with a total read from worksheet
' cells. In other modes it finds the report code's rows in the xbrl_mapping table, sums
' trial_balance balances per mapped code, reads matching grid cells, and writes current, previous
' and difference figures into the labels. LoadData must fill _detailTable2 before GetYearValue and
' GetYearLabel can find anything, and every method catches its own errors.
Imports unvell.ReoGrid
Imports System.Data.SqlClient
Imports unvell.ReoGrid.IO
Imports System.Drawing
Imports unvell.ReoGrid.Formula
Imports App

Partial Public Class ReoGridForm
    Inherits WeifenLuo.WinFormsUI.Docking.DockContent

    ''' <summary>
    ''' Builds the summary text in place: it never returns a value and only writes label text, label
    ''' visibility and TableLayoutPanel1 columns.
    ''' </summary>
    Private Sub RefreshSummary()
        Try
            Dim keyColumn As String
            Dim l_c_value, l_c_value1, l_p_value, l_p_value1 As Double
            Dim Period_str, gasas, gasaprev, chk, ptotal As String
            Dim Year As Integer = 0
            ' The year key comes from the cmb_Year position, not its text. Any index other than 0
            ' to 2, including -1 when nothing is selected, exits before any label changes.
            If cmb_Year.SelectedIndex = 0 Then
                Year = Val(AppSettings.DefaultDateFormat)
            ElseIf cmb_Year.SelectedIndex = 1 Then
                Year = Val(AppSettings.DefaultNumberFormat)
            ElseIf cmb_Year.SelectedIndex = 2 Then
                Year = Val(AppSettings.DefaultCurrencyFormat)
            Else
                Exit Sub
            End If

            ' View mode 1 works only from PendingItems and the current worksheet. Every other mode
            ' uses the mapping and trial balance tables.
            If _viewMode = 1 Then

                If PendingItems.Count > 0 Then
                    ' All three branches hide the amount label and GroupBox3 and differ only in
                    ' which item or Encoding values they accept. When none match, the group box
                    ' keeps whatever visibility it already had.
                    If (UCase(CStr(PendingItems(0))) = "301" Or (PendingItems.Count > 1 AndAlso UCase(CStr(PendingItems(1))) = "501")) And AppSettings.Encoding = "" Then
                        lbl_Amount.Visible = False
                        GroupBox3.Visible = False
                        GroupBox3.Refresh()
                    ElseIf UCase(CStr(PendingItems(0))) = "301" Or (PendingItems.Count > 1 AndAlso UCase(CStr(PendingItems(1))) = "501") Or AppSettings.Encoding = "Classified statement of financial position" Then
                        lbl_Amount.Visible = False
                        GroupBox3.Visible = False
                        GroupBox3.Refresh()
                    ElseIf AppSettings.Encoding = "others" Then
                        lbl_Amount.Visible = False
                        GroupBox3.Visible = False
                        GroupBox3.Refresh()
                    End If
                    ' The loop appends the digits 0 to 9 to chk to form addresses. For example, a
                    ' chk of "B1" reads B10 through B19. Cells whose text is "Total" are skipped,
                    ' and other text goes through Val, so non-numeric cells add 0. Each value
                    ' passes through CalculateAmount before it is added to l_p_value.
                    chk = Trim(FindCellAddressByText(PendingItems(0).ToString().Replace(":", "")))
                    For jj = 0 To 9
                        If Trim(SessionState.Clean(ReoGridControl1.CurrentWorksheet.Cells(chk & jj).Data)) <> "Total" Then
                            ptotal = CStr(CalculateAmount(CStr(Val(SessionState.Clean(ReoGridControl1.CurrentWorksheet.Cells(chk & jj).Data))), ""))
                            l_p_value = CalculateAmount(CStr(l_p_value + CDbl(ptotal)), "")
                        End If
                    Next

                    ' When a two-mapping run has widened the table, its second-figure labels are
                    ' removed and the column count shrinks before single-figure output is written.
                    If TableLayoutPanel1.ColumnCount > 2 Then
                        TableLayoutPanel1.Controls.Remove(FlagLabel1)
                        TableLayoutPanel1.Controls.Remove(FlagLabel2)
                        TableLayoutPanel1.Controls.Remove(SecondTotalLabel)
                        TableLayoutPanel1.Controls.Remove(SecondPaidLabel)
                        TableLayoutPanel1.Controls.Remove(SecondBalanceLabel)
                        TableLayoutPanel1.ColumnCount -= 4
                    End If


                    ' All three index branches write the same labels. They act only with at least
                    ' two pending items, otherwise the labels keep their earlier text. A
                    ' non-numeric second item makes CDbl throw, which the outer handler reports.
                    ' For example, a current value of 1500 and a previous total of 1200 give a
                    ' Difference of CalculateAmount("300").
                    If cmb_Year.SelectedIndex = 0 Then

                        If PendingItems.Count > 1 Then
                            l_c_value = CDbl(PendingItems(1).ToString())
                            TitleLabel.Text = "Current Year"
                            TotalLabel.Text = CStr(l_c_value)
                            UnitLabel.Text = "Previous Year"
                            PaidLabel.Text = CStr(l_p_value)
                            NoteLabel.Text = "Difference"
                            BalanceLabel.Text = CStr(CalculateAmount(CStr(l_c_value - l_p_value), ""))
                        End If
                    ElseIf cmb_Year.SelectedIndex = 1 Then


                        If PendingItems.Count > 1 Then

                            l_c_value = CDbl(PendingItems(1).ToString())
                            TitleLabel.Text = "Current Year"
                            TotalLabel.Text = CStr(l_c_value)
                            UnitLabel.Text = "Previous Year"
                            PaidLabel.Text = CStr(l_p_value)
                            NoteLabel.Text = "Difference"
                            BalanceLabel.Text = CStr(CalculateAmount(CStr(l_c_value - l_p_value), ""))
                        End If
                    ElseIf cmb_Year.SelectedIndex = 2 Then
                        If PendingItems.Count > 1 Then

                            l_c_value = CDbl(PendingItems(1).ToString())
                            TitleLabel.Text = "Current Year"
                            TotalLabel.Text = CStr(l_c_value)
                            UnitLabel.Text = "Previous Year"
                            PaidLabel.Text = CStr(l_p_value)
                            NoteLabel.Text = "Difference"
                            BalanceLabel.Text = CStr(CalculateAmount(CStr(l_c_value - l_p_value), ""))
                        End If
                    Else

                        Exit Sub
                    End If
                    ' Clears the second-figure labels so values from an earlier two-mapping run do
                    ' not linger.
                    FlagLabel1.Text = ""
                    SecondTotalLabel.Text = ""
                    FlagLabel2.Text = ""
                    SecondPaidLabel.Text = ""
                    SecondBalanceLabel.Text = ""
                End If

            Else
                Dim drsMnt() As DataRow
                ' When the report code is "All" and IsAutoFill is set, nothing is summarised.
                If _reportCode = "All" And IsAutoFill Then
                    Exit Sub
                End If

                ' Quotes are stripped from the report code so it can sit inside the quoted filter
                ' value. With no mapping rows the method exits and leaves the labels unchanged.
                drsMnt = AppSettings.ImportData.Tables("xbrl_mapping").Select("code='" & Trim(SessionState.SqlString(_reportCode).Replace("'", "")) & "'")
                If drsMnt.Length = 0 Then Exit Sub

                ' The box is shown for any non-empty match, but only one-row and two-row mappings
                ' fill it. Three or more rows leave the old text in place.
                GroupBox3.Visible = True
                GroupBox3.Refresh()

                If (drsMnt.Length = 1) Then
                    If TableLayoutPanel1.ColumnCount > 2 Then
                        TableLayoutPanel1.Controls.Remove(FlagLabel1)
                        TableLayoutPanel1.Controls.Remove(FlagLabel2)
                        TableLayoutPanel1.Controls.Remove(SecondTotalLabel)
                        TableLayoutPanel1.Controls.Remove(SecondPaidLabel)
                        TableLayoutPanel1.Controls.Remove(SecondBalanceLabel)
                        TableLayoutPanel1.ColumnCount -= 2

                    End If
                    ' The current figure is the sum of trial_balance balance over rows whose code
                    ' equals this mapping's nature_of_account and whose member_code equals the
                    ' year key.
                    l_c_value = Val(SessionState.Clean(AppSettings.ImportData.Tables("trial_balance").Compute("Sum(balance)", "code=" & SessionState.ToStr(SessionState.Clean(drsMnt(0).Item("nature_of_account"))) & " and member_code=" & Year.ToString())))


                    ' Report 304588 builds the previous figure from several sources. Cells named
                    ' by add_code are added and cells named by less_code are subtracted. Then
                    ' trial balance rows for the mapping code, month and year add a balance when
                    ' nature_of_account contains "Dr" or subtract it when it contains "Cr".
                    ' Example: add cells 500, less cells 200 and one Dr row of 50 give 350. Rows
                    ' containing neither marker are ignored.
                    If _reportCode = "304588" Then
                        keyColumn = "add_code"
                        For Each cel As Cell In (From c In _selectedRange.Cells Where ResolveElementNode(c).ElementName = CStr(drsMnt(0).Item(keyColumn)) Select c).ToList()
                            l_p_value += Val(cel.Data)
                        Next
                        keyColumn = "less_code"
                        For Each cel As Cell In (From c In _selectedRange.Cells Where ResolveElementNode(c).ElementName = CStr(drsMnt(0).Item(keyColumn)) Select c).ToList()
                            l_p_value -= Val(cel.Data)
                        Next

                        ' With non-blank AmountText the month is ComboBox2's position plus one, so
                        ' index 0 means month 1. Otherwise the month is the selected value itself.
                        If Trim(AmountText) <> "" Then
                            ComboValue = Val(ComboBox2.SelectedIndex) + 1
                        Else
                            ComboValue = Val(ComboBox2.SelectedValue)
                        End If

                        Dim dr_sfs() As DataRow = AppSettings.ImportData.Tables("trial_balance").Select("code=" & SessionState.SqlString(SessionState.Clean(drsMnt(0).Item("code"))) & " and month=" & ComboValue & " and member_code=" & Year)
                        For Each dr_sf As DataRow In dr_sfs
                            If SessionState.Clean(dr_sf.Item("nature_of_account")).Trim().Contains("Dr") Then
                                l_p_value += Val(SessionState.Clean(dr_sf.Item("balance")))
                            ElseIf SessionState.Clean(dr_sf.Item("nature_of_account")).Trim().Contains("Cr") Then
                                l_p_value -= Val(SessionState.Clean(dr_sf.Item("balance")))
                            End If
                        Next
                    Else
                        ' This assigns rather than adds, so when several cells match, the last one
                        ' visited sets the previous figure.
                        For Each cel As Cell In (From c In _selectedRange.Cells Where ResolveElementNode(c).ElementName = CStr(drsMnt(0).Item("nature_of_account")) Select c).ToList()
                            l_p_value = Val(cel.Data)
                        Next
                    End If

                    ' Month 13 in the mapping gives the "As On" heading, and any other month gives
                    ' "For the Period". A non-numeric month throws into the outer handler.
                    If CDbl(SessionState.Clean(drsMnt(0).Item("month"))) = 13 Then
                        Period_str = ("As On")
                    Else
                        Period_str = ("For the Period")
                    End If

                    TitleLabel.Text = "Amount " & Period_str
                    TotalLabel.Text = CStr(l_c_value)
                    UnitLabel.Text = "Previous Year"
                    ' PaidLabel shows the previous figure before CalculateAmount is applied, but
                    ' the difference uses the figure returned by CalculateAmount.
                    PaidLabel.Text = CStr(l_p_value)
                    NoteLabel.Text = "Difference"
                    l_p_value = CalculateAmount(CStr(l_p_value), "")
                    BalanceLabel.Text = CStr(CalculateAmount(CStr(l_c_value - l_p_value), ""))

                    FlagLabel1.Text = ""
                    SecondTotalLabel.Text = ""
                    FlagLabel2.Text = ""
                    SecondPaidLabel.Text = ""
                    SecondBalanceLabel.Text = ""
                ElseIf drsMnt.Length = 2 Then

                    ' Two mapping rows are handled as two independent figure sets. Row 0 feeds the
                    ' first column of labels and row 1 feeds the Second labels, each summed for
                    ' the same year key.
                    l_c_value = Val(SessionState.Clean(AppSettings.ImportData.Tables("trial_balance").Compute("Sum(balance)", "code=" & SessionState.ToStr(SessionState.Clean(drsMnt(0).Item("nature_of_account"))) & " and member_code=" & Year.ToString())))
                    l_c_value1 = Val(SessionState.Clean(AppSettings.ImportData.Tables("trial_balance").Compute("Sum(balance)", "code=" & SessionState.ToStr(SessionState.Clean(drsMnt(1).Item("nature_of_account"))) & " and member_code=" & Year.ToString())))

                    ' As in the one-row case, the last matching cell wins for each previous
                    ' figure.
                    For Each cel As Cell In (From c In _selectedRange.Cells Where ResolveElementNode(c).ElementName = CStr(drsMnt(0).Item("nature_of_account")) Select c).ToList()
                        l_p_value = Val(cel.Data)
                    Next
                    For Each cel As Cell In (From c In _selectedRange.Cells Where ResolveElementNode(c).ElementName = CStr(drsMnt(1).Item("nature_of_account")) Select c).ToList()
                        l_p_value1 = Val(cel.Data)
                    Next

                    If CDbl(SessionState.Clean(drsMnt(0).Item("month"))) = 13 Then
                        Period_str = ("As On")
                    Else
                        Period_str = ("For the Period")
                    End If

                    ' The asset headings are used only when Encoding is the classified statement
                    ' of financial position and the report code is 393024. Every other case gets
                    ' the revenue and other-income headings.
                    Dim condi1 As Boolean = (AppSettings.Encoding = "Classified statement of financial position")
                    Dim condi2 As Boolean = _reportCode <> "504108" AndAlso _reportCode <> "500027" AndAlso _reportCode = "393024"

                    If (condi1 And condi2) Then
                        gasas = "Current Assets"
                        gasaprev = "Non Current Assets"
                    Else
                        gasas = "Revenue from operations"
                        gasaprev = "Other income"
                    End If

                    TitleLabel.Text = "Balance " & Period_str
                    UnitLabel.Text = "Previous Year"
                    NoteLabel.Text = "Difference"
                    TotalLabel.Text = CStr(l_c_value)
                    PaidLabel.Text = CStr(l_p_value)
                    ' As above, the shown previous figures are the raw values, while each
                    ' difference uses the CalculateAmount result.
                    l_p_value = CalculateAmount(CStr(l_p_value), "")
                    BalanceLabel.Text = CStr(CalculateAmount(CStr(l_c_value - l_p_value), ""))

                    FlagLabel1.Text = gasas
                    FlagLabel2.Text = gasaprev
                    SecondTotalLabel.Text = CStr(l_c_value1)
                    SecondPaidLabel.Text = CStr(l_p_value1)
                    l_p_value1 = CalculateAmount(CStr(l_p_value1), "")
                    SecondBalanceLabel.Text = CStr(CalculateAmount(CStr(l_c_value1 - l_p_value1), ""))
                End If

            End If

        Catch ex As Exception
            ' Any failure shows one message prefixed with "Error in summary". Labels written
            ' before the failure keep their new text.
            SessionState.ShowError("Error in summary : " & ex.Message)
        End Try
    End Sub

    Private Sub LoadData()

        Try

            ' Loads the ca_codes table that the two year lookups below query. On failure the error
            ' is shown and _detailTable2 keeps its earlier value.
            _detailTable2 = _remoteServer.GetDataTableNew1(AppSettings.ReportSubtitle, "ca_codes", AppSettings.LastMessage)
        Catch ex As Exception
            SessionState.ShowError("Error while loading codes : " & ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Unlike RefreshSummary, this picks the year key by matching cmb_Year text. Any text other
    ''' than the two named years, including empty, uses the third key. It returns bs_code from the
    ''' first row matching the code and year, or "" when no row matches or the lookup throws, for
    ''' example when _detailTable2 was never loaded.
    ''' </summary>
    Private Function GetYearValue(ByVal p_value As String) As String
        Try
            Dim ctx_yr As Integer = 0
            If (cmb_Year.Text = "Current Year") Then
                ctx_yr = Val(AppSettings.DefaultDateFormat)
            ElseIf (cmb_Year.Text = "Previous Year") Then
                ctx_yr = Val(AppSettings.DefaultNumberFormat)
            Else
                ctx_yr = Val(AppSettings.DefaultCurrencyFormat)
            End If

            Dim dr() As DataRow = _detailTable2.Select("code=" & SessionState.ToStr(p_value) & " and member_code=" & ctx_yr.ToString())
            If dr.Length > 0 Then
                Return SessionState.Clean(dr(0).Item("bs_code"))
            Else
                Return ""
            End If
        Catch ex As Exception
            Return ""
        End Try

    End Function

    ''' <summary>
    ''' Same lookup as GetYearValue, but it returns member_name instead of bs_code.
    ''' </summary>
    Private Function GetYearLabel(ByVal p_value As String) As String
        Try
            Dim ctx_yr As Integer = 0
            If (cmb_Year.Text = "Current Year") Then
                ctx_yr = Val(AppSettings.DefaultDateFormat)
            ElseIf (cmb_Year.Text = "Previous Year") Then
                ctx_yr = Val(AppSettings.DefaultNumberFormat)
            Else
                ctx_yr = Val(AppSettings.DefaultCurrencyFormat)
            End If

            Dim dr() As DataRow = _detailTable2.Select("code=" & SessionState.ToStr(p_value) & " and member_code=" & ctx_yr.ToString())
            If dr.Length > 0 Then
                Return SessionState.Clean(dr(0).Item("member_name"))
            Else
                Return ""
            End If
        Catch ex As Exception
            Return ""
        End Try

    End Function

    ''' <summary>
    ''' Queries _dataTable rather than _detailTable2, with the year supplied by the caller instead
    ''' of read from cmb_Year. No match or any error gives "".
    ''' </summary>
    Private Function LookupFieldValue(ByVal cell_Value As String, ByVal AccYear As Integer) As String
        Try
            Dim dr() As DataRow = _dataTable.Select("code=" & SessionState.ToStr(cell_Value) & " and member_code=" & AccYear.ToString())
            If dr.Length > 0 Then
                Return SessionState.Clean(dr(0).Item("member_name"))
            Else
                Return ""
            End If
        Catch ex As Exception
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Scans the range until one cell yields text. In view mode 0 the first cell gives
    ''' "row_element|report", so row 5, element X and report 304588 give "5_X|304588". Otherwise
    ''' only cells tagged with an ArrayList count. If no cell qualifies, the function ends without a
    ''' Return and yields Nothing.
    ''' </summary>
    Private Function BuildSelectionText(ByVal nRange As unvell.ReoGrid.ReferenceRange) As String
        Try
            For Each cel As Cell In nRange.Cells

                If _viewMode = 0 Then
                    Return cel.Row.ToString() & "_" & ResolveElementNode(cel).ElementName & "|" & _reportCode
                End If

                ' ComboValue is shared form state, and it is updated for each cell visited, even
                ' cells that produce no text.
                If Trim(AmountText) <> "" Then
                    ComboValue = Val(ComboBox2.SelectedIndex) + 1
                Else
                    ComboValue = Val(ComboBox2.SelectedValue)
                End If

                ' With GroupBox1 hidden the tag's first item is returned as is. Otherwise the
                ' month is prefixed to the tag's second item, so month 3 gives "3|" followed by
                ' that item.
                If TypeOf (cel.Tag) Is ArrayList Then
                    If GroupBox1.Visible = False Then
                        Return CType(cel.Tag, ArrayList)(0).ToString()
                    End If
                    Return ComboValue.ToString() & "|" & CType(cel.Tag, ArrayList)(1).ToString()
                End If

            Next
        Catch ex As Exception
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Only the first cell of the range loses its fill, because the loop exits after one pass. An
    ''' empty range changes nothing, and errors are ignored without a message.
    ''' </summary>
    Private Sub ClearRangeFill(ByVal nRange As unvell.ReoGrid.ReferenceRange)
        Try
            For Each cel As Cell In nRange.Cells
                cel.Style.BackColor = unvell.ReoGrid.Graphics.SolidColor.Transparent
                ReoGridControl1.Refresh()
                Exit Sub
            Next
        Catch ex As Exception
        End Try
    End Sub

End Class
