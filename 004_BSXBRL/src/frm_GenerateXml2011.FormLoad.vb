' Partial form class that supplies setting values for named keys, maps tree rows to grid indexes,
' and handles form load and close. On load, the form is themed and sized, and its tables are
' loaded. Default dates are then set, the datasets are loaded, and the date pickers are configured
' last. GetSettingValue reads fields of the form that other parts of the class fill.
' BuildRowNodeTable fills the shared _rowNodeTable from the rows of CalendarTree. Lookup ids from
' AppHelpers supply every key string, date part, flag and option.
Partial Public Class frm_GenerateXml2011
    Inherits System.Windows.Forms.Form



    ''' <summary>
    ''' The input is trimmed and then compared with each key string in turn, after each key has
    ''' passed through ReplaceBaseName. The first match returns the form field paired with that key.
    ''' If no key matches, the result is an empty string.
    ''' </summary>
    Private Function GetSettingValue(Str As String) As String
        Dim ValueData As String = ""

        Dim CalcTime As String = Str.Trim

        If CalcTime = ReplaceBaseName(AppHelpers.ManifestDataHolder.GetString2(634153)) Then
            ValueData = NameOfCompany
        ElseIf CalcTime = ReplaceBaseName(AppHelpers.ManifestDataHolder.GetString2(634180)) Then
            ValueData = CorporateIdentityNumber
        ElseIf CalcTime = ReplaceBaseName(AppHelpers.ManifestDataHolder.GetString2(634227)) Then
            ValueData = PermanentAccountNumberOfEntity
        ElseIf CalcTime = ReplaceBaseName(AppHelpers.ManifestDataHolder.GetString2(634288)) Then
            ValueData = AddressOfRegisteredOfficeOfCompany
        ElseIf CalcTime = ReplaceBaseName(AppHelpers.ManifestDataHolder.GetString2(634357)) Then
            ValueData = NatureOfReportStandaloneConsolidated
        ElseIf CalcTime = ReplaceBaseName(AppHelpers.ManifestDataHolder.GetString2(634430)) Then
            ValueData = ContentOfReport
        ElseIf CalcTime = ReplaceBaseName(AppHelpers.ManifestDataHolder.GetString2(634461)) Then
            ValueData = DescriptionOfPresentationCurrency
        ElseIf CalcTime = ReplaceBaseName(AppHelpers.ManifestDataHolder.GetString2(116083)) Then
            ValueData = TypeOfBalanceSheet
        ElseIf CalcTime = ReplaceBaseName(AppHelpers.ManifestDataHolder.GetString2(634528)) Then
            ValueData = TypeOfCashFlowStatement
        ElseIf CalcTime = ReplaceBaseName(AppHelpers.ManifestDataHolder.GetString2(342523)) Then
            ' VB's Or does not short-circuit, so both comparisons are always evaluated. Only their
            ' combined result matters here.
            If LevelOfRoundingUsedInFinancialStatements = AppHelpers.EnumLookup.GetInt(595308) Or _
                LevelOfRoundingUsedInFinancialStatements = AppHelpers.EnumLookup.GetInt(595312) Then
                ValueData = AppHelpers.ManifestDataHolder.GetString2(78515)
            ElseIf LevelOfRoundingUsedInFinancialStatements = AppHelpers.EnumLookup.GetInt(595316) Then
                ValueData = AppHelpers.ManifestDataHolder.GetString2(78528)
            ElseIf LevelOfRoundingUsedInFinancialStatements = AppHelpers.EnumLookup.GetInt(595320) Then
                ValueData = AppHelpers.ManifestDataHolder.GetString2(78547)
            ElseIf LevelOfRoundingUsedInFinancialStatements = AppHelpers.EnumLookup.GetInt(595324) Then
                ValueData = AppHelpers.ManifestDataHolder.GetString2(78558)
            ElseIf LevelOfRoundingUsedInFinancialStatements = AppHelpers.EnumLookup.GetInt(595328) Then
                ValueData = AppHelpers.ManifestDataHolder.GetString2(78575)
            ElseIf LevelOfRoundingUsedInFinancialStatements = AppHelpers.EnumLookup.GetInt(595332) Then
                ValueData = AppHelpers.ManifestDataHolder.GetString2(78588)
            Else
                ValueData = ""
            End If
        ElseIf CalcTime = ReplaceBaseName(AppHelpers.ManifestDataHolder.GetString2(634575)) Then
            ValueData = TypeOfIndustry
        ElseIf CalcTime = ReplaceBaseName(AppHelpers.ManifestDataHolder.GetString2(116120)) Then
            ValueData = TypeOfIncomeStatement
        Else
            ValueData = ""
        End If
        Return ValueData
    End Function

    ''' <summary>
    ''' The table is keyed by the integer held in one cell of each row's tree node, and the value is
    ''' that row's grid index. For example, a node cell holding 42 on row 3 stores 42 → 3.
    ''' </summary>
    Private Sub BuildRowNodeTable()
        Dim itemName As DataGridViewRow
        _rowNodeTable = bool.CreateHash
        For Each itemName In CalendarTree.Rows
            ' Each row is added on its own inside a Try, and any failure is swallowed. A cell
            ' value that CInt cannot convert only skips that row. If Add rejects a key that is
            ' already present, the earlier row keeps it.
            Try
                _rowNodeTable.Add(CInt(CalendarTree.GetNodeForRow(itemName).Cells(AppHelpers.EnumLookup.GetInt(595352)).Value), itemName.Index)
            Catch ex As Exception
            End Try
        Next
    End Sub

    ''' <summary>
    ''' Each picker takes a year, month and day from three consecutive lookup ids. New Date throws
    ''' if the three values do not form a valid calendar date, and that would stop the method
    ''' partway through.
    ''' </summary>
    Private Sub SetDefaultDates()
        dte_CStart.Value = New Date(AppHelpers.EnumLookup.GetInt(595356), AppHelpers.EnumLookup.GetInt(595360), AppHelpers.EnumLookup.GetInt(595364))
        dte_PStart.Value = New Date(AppHelpers.EnumLookup.GetInt(595368), AppHelpers.EnumLookup.GetInt(595372), AppHelpers.EnumLookup.GetInt(595376))
        dte_OStart.Value = New Date(AppHelpers.EnumLookup.GetInt(595380), AppHelpers.EnumLookup.GetInt(595384), AppHelpers.EnumLookup.GetInt(595388))
        dte_CEnd.Value = New Date(AppHelpers.EnumLookup.GetInt(595392), AppHelpers.EnumLookup.GetInt(595396), AppHelpers.EnumLookup.GetInt(595400))
        dte_PEnd.Value = New Date(AppHelpers.EnumLookup.GetInt(595404), AppHelpers.EnumLookup.GetInt(595408), AppHelpers.EnumLookup.GetInt(595412))
        dte_OEnd.Value = New Date(AppHelpers.EnumLookup.GetInt(595416), AppHelpers.EnumLookup.GetInt(595420), AppHelpers.EnumLookup.GetInt(595424))
        dte_CClosureStart.Value = New Date(AppHelpers.EnumLookup.GetInt(595428), AppHelpers.EnumLookup.GetInt(595432), AppHelpers.EnumLookup.GetInt(595436))
        dte_CClosureEnd.Value = New Date(AppHelpers.EnumLookup.GetInt(595440), AppHelpers.EnumLookup.GetInt(595444), AppHelpers.EnumLookup.GetInt(595448))
        dte_CMeetng.Value = New Date(AppHelpers.EnumLookup.GetInt(595452), AppHelpers.EnumLookup.GetInt(595456), AppHelpers.EnumLookup.GetInt(595460))
        dte_PMeetng.Value = New Date(AppHelpers.EnumLookup.GetInt(595464), AppHelpers.EnumLookup.GetInt(595468), AppHelpers.EnumLookup.GetInt(595472))

        ' A nonzero lookup value enables the picker and zero disables it. These flags are applied
        ' after all the dates have been assigned.
        dte_CStart.Enabled = AppHelpers.EnumLookup.GetInt(595476) <> 0
        dte_PStart.Enabled = AppHelpers.EnumLookup.GetInt(595480) <> 0
        dte_OStart.Enabled = AppHelpers.EnumLookup.GetInt(595484) <> 0
        dte_CEnd.Enabled = AppHelpers.EnumLookup.GetInt(595488) <> 0
        dte_PEnd.Enabled = AppHelpers.EnumLookup.GetInt(595492) <> 0
        dte_OEnd.Enabled = AppHelpers.EnumLookup.GetInt(595496) <> 0
        dte_CClosureStart.Enabled = AppHelpers.EnumLookup.GetInt(595500) <> 0
        dte_CClosureEnd.Enabled = AppHelpers.EnumLookup.GetInt(595504) <> 0
        dte_CMeetng.Enabled = AppHelpers.EnumLookup.GetInt(595508) <> 0
        dte_PMeetng.Enabled = AppHelpers.EnumLookup.GetInt(595512) <> 0


    End Sub

    ''' <summary>
    ''' The form is disposed while FormClosing is being handled. The dispose flag is True when its
    ''' lookup value is nonzero.
    ''' </summary>
    Private Sub OnFormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Me.Dispose(AppHelpers.EnumLookup.GetInt(595516) <> 0)
    End Sub

    ''' <summary>
    ''' The order is theme, window state, data tables, default dates, datasets, then date pickers.
    ''' ConfigureDatePickers runs after the defaults are in place, whether or not LoadDataSets
    ''' succeeded.
    ''' </summary>
    Private Sub OnFormLoad(sender As Object, e As EventArgs) Handles Me.Load
        Call New FormResizer.SetTheem().ApplyTheme(Me, CType(AppHelpers.EnumLookup.GetInt(595520), FormResizer.ThemeType))
        Me.WindowState = CType(AppHelpers.EnumLookup.GetInt(595524), FormWindowState)
        LoadDataTables()
        Call SetDefaultDates()
        ' WebCombo1 is enabled and given its starting selection only when LoadDataSets returns
        ' True. Otherwise the combo keeps whatever state it had before.
        If LoadDataSets() Then
            WebCombo1.Enabled = AppHelpers.EnumLookup.GetInt(595528) <> 0
            WebCombo1.SelectedIndex = AppHelpers.EnumLookup.GetInt(595532)
        End If
        Call ConfigureDatePickers()
    End Sub
End Class
