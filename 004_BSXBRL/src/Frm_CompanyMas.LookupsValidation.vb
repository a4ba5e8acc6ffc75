' This partial form fills the country, state and cash-flow combo boxes, loads a saved company
' record into the form, prefills company details from a CIN lookup, and checks required inputs
' before saving. The database loaders share one pattern: build a file path with FilterBuilder3 or
' FilterBuilder, call _remoteServer.InitialiseConn for that path and year, then run GetDataSet or
' GetDataTable and read rows through the TableAccess, RowCollectionProvider, DataRowAccessor and
' RowFieldReader chain. SelectStateByName matches against cmb_state.ItemData2 and the item text,
' so it can find a state only after LoadStates has filled those lists. The database loaders catch
' exceptions, log them through ErrorLogger and call ErrorHandler.Recover, so a failed load leaves
' controls partly filled rather than raising to the caller.
Imports System.Data.OleDb
Imports App

Partial Public Class Frm_CompanyMas
    Inherits Form

#Region "ComboBox Default Settings"
    ''' <summary>
    ''' Appends three fixed text entries to cmb_TypeOfCashFlow in a set order and then selects one
    ''' by index, so the default selection depends on the order in which the entries are added here.
    ''' </summary>
    Private Sub LoadCashFlowOptions()
        Dim a As Integer
        a = CodeIndexer.AddItem(ComboItemsProvider.GetItems(cmb_TypeOfCashFlow), ManifestDataHolder.GetString2(115540))
        Dim CMethod As Integer

        CMethod = CodeIndexer.AddItem(ComboItemsProvider.GetItems(cmb_TypeOfCashFlow), ManifestDataHolder.GetString2(111703))
        Dim CMOption As Integer
        CMOption = CodeIndexer.AddItem(ComboItemsProvider.GetItems(cmb_TypeOfCashFlow), ManifestDataHolder.GetString2(115567))

        ' The index from ManifestKeyHolder points into the entries just appended; reordering the
        ' AddItem calls above changes which entry starts selected.
        ComboIndexSelector.SetIndex(cmb_TypeOfCashFlow, ManifestKeyHolder.GetInt(100392))
    End Sub

    ''' <summary>
    ''' Fills cmb_country from a DataSet read through _remoteServer. The items list and
    ''' cmb_country.ItemData are parallel lists: each step adds to both, so the display text at
    ''' position i and the value in ItemData at position i describe the same row.
    ''' </summary>
    Private Sub LoadCountries()
        Dim adFillCountry As OleDbCommand = CommandFactory.Create()
        ' The path is made of a base string, the year from AppPaths2.GetYear and a file-specific
        ' string; LoadStates builds its path the same way with a different file string.
        Dim pdbFileData As String = FilterBuilder3.BuildFilter(ManifestDataHolder.GetString2(57823), AppPaths2.GetYear(), ManifestDataHolder.GetString2(109080))
        Dim AccCon As OleDbConnection = OleDbConnectionFactory.Create(pdbFileData)
        Try
            Dim kk As Integer
            Dim ds_country As DataSet = DataSetFactory.Create()
            ' The connection is set up for this path and year before GetDataSet runs, because the
            ' query executes against whatever InitialiseConn last prepared on _remoteServer.
            _remoteServer.InitialiseConn(AppSettings.ReportSubtitle, pdbFileData, AppPaths2.GetYear(), ManifestKeyHolder.GetInt(100396))
            _remoteServer.GetDataSet(AppSettings.ReportSubtitle, ManifestDataHolder.GetString2(115596), AppSettings.LastMessage, ds_country, ManifestDataHolder.GetString2(95638))

            ' A blank first entry is added together with a matching ItemData value on the next
            ' line, so the row entries added in the loop start at position 1 in both lists and
            ' stay aligned.
            Dim a As Integer = CodeIndexer.AddItem(ComboItemsProvider.GetItems(cmb_country), "")
            Dim b As Integer = ListIndexer.Add(cmb_country.ItemData, ManifestKeyHolder.GetInt(100400))

            ' The loop runs from a start key to the row count minus an offset key, stepping by a
            ' third key. If those keys held 0, 1 and 1, a 3-row table would give kk = 0, 1, 2; an
            ' upper bound below the start means no row entries are added.
            For kk = ManifestKeyHolder.GetInt(100412) To RowCounter.Count(RowCollectionProvider.GetRows(TableAccess.GetTable(DataSetAccessor.GetTables(ds_country), ManifestKeyHolder.GetInt(100404)))) - ManifestKeyHolder.GetInt(100408) Step ManifestKeyHolder.GetInt(100424)
                ' One column of row kk supplies the display text added to the items; the next line
                ' reads a second column of the same row into ItemData, keeping the two lists in
                ' step.
                Dim Cnnm As Integer = CodeIndexer.AddItem(ComboItemsProvider.GetItems(cmb_country), ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(DataRowAccessor.GetRow(RowCollectionProvider.GetRows(TableAccess.GetTable(DataSetAccessor.GetTables(ds_country), ManifestKeyHolder.GetInt(100416))), kk), ManifestDataHolder.GetString2(95659))))
                Dim Cncd As Integer = ListIndexer.Add(cmb_country.ItemData, ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(DataRowAccessor.GetRow(RowCollectionProvider.GetRows(TableAccess.GetTable(DataSetAccessor.GetTables(ds_country), ManifestKeyHolder.GetInt(100420))), kk), ManifestDataHolder.GetString2(95682))))
            Next

            ' The starting selection is chosen by index after every row has been added, so it can
            ' refer to the blank entry or to any loaded row.
            ComboIndexSelector.SetIndex(cmb_country, ManifestKeyHolder.GetInt(100428))
        Catch ex As Exception
            ' A failure part way through the loop leaves the entries added so far in the combo;
            ' nothing is rolled back.
            ErrorLogger.LogException(ex)
            ErrorHandler.Recover()
        End Try
    End Sub

    ''' <summary>
    ''' Loads a DataSet into the form field _dataSet1 instead of a local variable, so other members
    ''' of the form can read the result after this returns.
    ''' </summary>
    Private Sub LoadLookupData()
        Dim pdbFileData As String = FilterBuilder3.BuildFilter(ManifestDataHolder.GetString2(57823), AppPaths2.GetYear(), ManifestDataHolder.GetString2(108691))
        Try
            ' A fresh DataSet replaces whatever _dataSet1 held before, so results from an earlier
            ' call are not merged with this one.
            _dataSet1 = DataSetFactory.Create()
            _remoteServer.InitialiseConn(AppSettings.ReportSubtitle, pdbFileData, AppPaths2.GetYear(), ManifestKeyHolder.GetInt(100432))
            _remoteServer.GetDataSet(AppSettings.ReportSubtitle, ManifestDataHolder.GetString2(115687), AppSettings.LastMessage, _dataSet1, ManifestDataHolder.GetString2(115760))
        Catch ex As Exception
            ErrorLogger.LogException(ex)
            ErrorHandler.Recover()
        End Try
    End Sub

    ''' <summary>
    ''' Works like LoadCountries but keeps three parallel lists for cmb_state: the item text,
    ''' ItemData and ItemData2. SelectStateByName looks up short state strings in ItemData2, so the
    ''' loop must add to all three lists for every row to keep their positions equal.
    ''' </summary>
    Private Sub LoadStates()
        Dim adFillState As OleDbCommand = CommandFactory.Create()
        Dim kk As Integer
        Dim pdbFileData As String = FilterBuilder3.BuildFilter(ManifestDataHolder.GetString2(57823), AppPaths2.GetYear(), ManifestDataHolder.GetString2(95705))
        Dim AccCon As OleDbConnection = OleDbConnectionFactory.Create(pdbFileData)
        Try
            Dim ds_state As DataSet = DataSetFactory.Create()
            ' _dataSet1 is replaced by an empty DataSet here, so calling LoadStates after
            ' LoadLookupData discards what LoadLookupData loaded into that field.
            _dataSet1 = DataSetFactory.Create()
            _remoteServer.InitialiseConn(AppSettings.ReportSubtitle, pdbFileData, AppPaths2.GetYear(), ManifestKeyHolder.GetInt(100436))
            _remoteServer.GetDataSet(AppSettings.ReportSubtitle, ManifestDataHolder.GetString2(115785), AppSettings.LastMessage, ds_state, ManifestDataHolder.GetString2(95823))

            ' The first entry's text comes from the same string that ValidateInputs compares
            ' cmb_state against, so the save is refused while this entry is still selected.
            Dim a As Integer = CodeIndexer.AddItem(ComboItemsProvider.GetItems(cmb_state), ManifestDataHolder.GetString2(95840))
            ' The first entry gets placeholder values in both ItemData and ItemData2 so that row
            ' entries start at the same position in all three lists.
            Dim b As Integer = ListIndexer.Add(cmb_state.ItemData, ManifestKeyHolder.GetInt(100440))
            Dim c As Integer = ListIndexer.Add(cmb_state.ItemData2, ManifestKeyHolder.GetInt(100444))

            ' Same index walk as in LoadCountries, using its own start, offset and step keys.
            For kk = ManifestKeyHolder.GetInt(100456) To RowCounter.Count(RowCollectionProvider.GetRows(TableAccess.GetTable(DataSetAccessor.GetTables(ds_state), ManifestKeyHolder.GetInt(100448)))) - ManifestKeyHolder.GetInt(100452) Step ManifestKeyHolder.GetInt(100472)
                Dim stnmincmb As Integer = CodeIndexer.AddItem(ComboItemsProvider.GetItems(cmb_state), ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(DataRowAccessor.GetRow(RowCollectionProvider.GetRows(TableAccess.GetTable(DataSetAccessor.GetTables(ds_state), ManifestKeyHolder.GetInt(100460))), kk), ManifestDataHolder.GetString2(95875))))
                Dim Stcd As Integer = ListIndexer.Add(cmb_state.ItemData, ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(DataRowAccessor.GetRow(RowCollectionProvider.GetRows(TableAccess.GetTable(DataSetAccessor.GetTables(ds_state), ManifestKeyHolder.GetInt(100464))), kk), ManifestDataHolder.GetString2(95886))))
                ' A third column of row kk goes into ItemData2; it is the list searched by
                ' ListIndexFinder.IndexOf in SelectStateByName.
                Dim Stcd2 As Integer = ListIndexer.Add(cmb_state.ItemData2, ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(DataRowAccessor.GetRow(RowCollectionProvider.GetRows(TableAccess.GetTable(DataSetAccessor.GetTables(ds_state), ManifestKeyHolder.GetInt(100468))), kk), ManifestDataHolder.GetString2(115860))))
            Next

            ' The default state is chosen by index after loading; whichever entry this picks is
            ' what ValidateInputs later checks unless the user or a prefill changes it.
            ComboIndexSelector.SetIndex(cmb_state, ManifestKeyHolder.GetInt(100476))
        Catch ex As Exception
            ErrorLogger.LogException(ex)
            ErrorHandler.Recover()
        End Try
    End Sub

#End Region

#Region "Open Existing Company First Load"
    ''' <summary>
    ''' Reads the stored company record and copies its fields into the form's text boxes, combos,
    ''' check boxes and radio buttons. All values come from one row of one table in _dataSet,
    ''' located by table and row index keys, with column names from ManifestDataHolder.
    ''' </summary>
    Private Sub LoadCompanyDetails()
        ' The company file name embeds AppSettings.SessionTimeout converted to text, so the record
        ' loaded depends on that setting's current value.
        Dim compFileName As String = FilterBuilder3.BuildFilter(ManifestDataHolder.GetString2(90135), IndexFormatter.ToText(AppSettings.SessionTimeout), ManifestDataHolder.GetString2(45517))
        Dim adspCommand As OleDbCommand = CommandFactory.Create()
        Dim isRetry As Boolean = ManifestKeyHolder.GetInt(100480) <> 0
        Dim isCreated As Boolean = ConClass.CreateAccessConnection(AppSettings.ConnectionString, ManifestDataHolder.GetString2(92299), ManifestDataHolder.GetString2(92310), compFileName)
        ' The full path joins AppSettings.ReportFileName with the company file name, and the next
        ' line puts a fixed prefix in front of it.
        Dim folderPath As String = FilterBuilder.BuildFilter(AppSettings.ReportFileName, compFileName)
        Dim pdbFileData As String = FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(57823), folderPath)
        ' A Nothing result is turned into an empty string so StringConverter.ToText below always
        ' receives a string.
        If pdbFileData Is Nothing Then
            pdbFileData = ""
        End If
        Dim pdbFileDatanew As Object = pdbFileData

        Try
            ' The query runs at least once. If isRetry starts True the loop exits after the first
            ' pass; otherwise isRetry is reset from a key, the thread pauses, and the query runs
            ' again. The loop repeats until isRetry is True after a pass, and each pass replaces
            ' _dataSet, so only the last result is read below.
            While True
                _dataSet = DataSetFactory.Create()
                _remoteServer.InitialiseConn(AppSettings.ReportSubtitle, StringConverter.ToText(pdbFileDatanew), AppPaths2.GetYear(), ManifestKeyHolder.GetInt(100484))
                _remoteServer.GetDataSet(AppSettings.ReportSubtitle, ManifestDataHolder.GetString2(115885), AppSettings.LastMessage, _dataSet, ManifestDataHolder.GetString2(58217))
                If isRetry Then
                    Exit While
                End If
                isRetry = ManifestKeyHolder.GetInt(100488) <> 0
                ThreadSleepHelper.Pause(ManifestKeyHolder.GetInt(100492))
            End While

            ' Each field read goes through KeyConverter.ToKey before it is written to the control,
            ' so the text box receives the converted value, not the raw column object.
            ControlTextWriter.SetText(txt_Name, KeyConverter.ToKey(RowFieldReader.GetColumnValue(DataRowAccessor.GetRow(RowCollectionProvider.GetRows(TableAccess.GetTable(DataSetAccessor.GetTables(_dataSet), ManifestKeyHolder.GetInt(100496))), ManifestKeyHolder.GetInt(100500)), ManifestDataHolder.GetString2(115968))))
            ControlTextWriter.SetText(txt_CIN, KeyConverter.ToKey(RowFieldReader.GetColumnValue(DataRowAccessor.GetRow(RowCollectionProvider.GetRows(TableAccess.GetTable(DataSetAccessor.GetTables(_dataSet), ManifestKeyHolder.GetInt(100504))), ManifestKeyHolder.GetInt(100508)), ManifestDataHolder.GetString2(3846))))
            ControlTextWriter.SetText(txt_AddLine1, KeyConverter.ToKey(RowFieldReader.GetColumnValue(DataRowAccessor.GetRow(RowCollectionProvider.GetRows(TableAccess.GetTable(DataSetAccessor.GetTables(_dataSet), ManifestKeyHolder.GetInt(100512))), ManifestKeyHolder.GetInt(100516)), ManifestDataHolder.GetString2(91640))))
            ControlTextWriter.SetText(txt_AddLine2, KeyConverter.ToKey(RowFieldReader.GetColumnValue(DataRowAccessor.GetRow(RowCollectionProvider.GetRows(TableAccess.GetTable(DataSetAccessor.GetTables(_dataSet), ManifestKeyHolder.GetInt(100520))), ManifestKeyHolder.GetInt(100524)), ManifestDataHolder.GetString2(91657))))
            ControlTextWriter.SetText(txt_City, KeyConverter.ToKey(RowFieldReader.GetColumnValue(DataRowAccessor.GetRow(RowCollectionProvider.GetRows(TableAccess.GetTable(DataSetAccessor.GetTables(_dataSet), ManifestKeyHolder.GetInt(100528))), ManifestKeyHolder.GetInt(100532)), ManifestDataHolder.GetString2(87969))))
            ControlTextWriter.SetText(txt_District, KeyConverter.ToKey(RowFieldReader.GetColumnValue(DataRowAccessor.GetRow(RowCollectionProvider.GetRows(TableAccess.GetTable(DataSetAccessor.GetTables(_dataSet), ManifestKeyHolder.GetInt(100536))), ManifestKeyHolder.GetInt(100540)), ManifestDataHolder.GetString2(87978))))
            ControlTextWriter.SetText(txt_PrefNominal, KeyConverter.ToKey(RowFieldReader.GetColumnValue(DataRowAccessor.GetRow(RowCollectionProvider.GetRows(TableAccess.GetTable(DataSetAccessor.GetTables(_dataSet), ManifestKeyHolder.GetInt(100544))), ManifestKeyHolder.GetInt(100548)), ManifestDataHolder.GetString2(115991))))

            ' Combos are set by text rather than by index, so the stored value is shown as the
            ' combo's text even when it does not select a loaded entry.
            ComboTextAssigner.SetText(cmb_country, KeyConverter.ToKey(RowFieldReader.GetColumnValue(DataRowAccessor.GetRow(RowCollectionProvider.GetRows(TableAccess.GetTable(DataSetAccessor.GetTables(_dataSet), ManifestKeyHolder.GetInt(100552))), ManifestKeyHolder.GetInt(100556)), ManifestDataHolder.GetString2(88006))))

            ComboTextAssigner.SetText(cmb_state, KeyConverter.ToKey(RowFieldReader.GetColumnValue(DataRowAccessor.GetRow(RowCollectionProvider.GetRows(TableAccess.GetTable(DataSetAccessor.GetTables(_dataSet), ManifestKeyHolder.GetInt(100560))), ManifestKeyHolder.GetInt(100564)), ManifestDataHolder.GetString2(87995))))
            ControlTextWriter.SetText(txt_PinCode, KeyConverter.ToKey(RowFieldReader.GetColumnValue(DataRowAccessor.GetRow(RowCollectionProvider.GetRows(TableAccess.GetTable(DataSetAccessor.GetTables(_dataSet), ManifestKeyHolder.GetInt(100568))), ManifestKeyHolder.GetInt(100572)), ManifestDataHolder.GetString2(102106))))
            ControlTextWriter.SetText(txt_Login, KeyConverter.ToKey(RowFieldReader.GetColumnValue(DataRowAccessor.GetRow(RowCollectionProvider.GetRows(TableAccess.GetTable(DataSetAccessor.GetTables(_dataSet), ManifestKeyHolder.GetInt(100576))), ManifestKeyHolder.GetInt(100580)), ManifestDataHolder.GetString2(116020))))
            ControlTextWriter.SetText(txt_Password, KeyConverter.ToKey(RowFieldReader.GetColumnValue(DataRowAccessor.GetRow(RowCollectionProvider.GetRows(TableAccess.GetTable(DataSetAccessor.GetTables(_dataSet), ManifestKeyHolder.GetInt(100584))), ManifestKeyHolder.GetInt(100588)), ManifestDataHolder.GetString2(116037))))
            ' txt_Confirm is filled from the same column as txt_Password, so the two match for an
            ' unchanged record and the password comparison in ValidateInputs passes.
            ControlTextWriter.SetText(txt_Confirm, KeyConverter.ToKey(RowFieldReader.GetColumnValue(DataRowAccessor.GetRow(RowCollectionProvider.GetRows(TableAccess.GetTable(DataSetAccessor.GetTables(_dataSet), ManifestKeyHolder.GetInt(100592))), ManifestKeyHolder.GetInt(100596)), ManifestDataHolder.GetString2(116037))))
            ControlTextWriter.SetText(txt_CompanyPAN, KeyConverter.ToKey(RowFieldReader.GetColumnValue(DataRowAccessor.GetRow(RowCollectionProvider.GetRows(TableAccess.GetTable(DataSetAccessor.GetTables(_dataSet), ManifestKeyHolder.GetInt(100600))), ManifestKeyHolder.GetInt(100604)), ManifestDataHolder.GetString2(116062))))

            ComboTextAssigner.SetText(cmb_TypeOfBalanceSheet, KeyConverter.ToKey(RowFieldReader.GetColumnValue(DataRowAccessor.GetRow(RowCollectionProvider.GetRows(TableAccess.GetTable(DataSetAccessor.GetTables(_dataSet), ManifestKeyHolder.GetInt(100608))), ManifestKeyHolder.GetInt(100612)), ManifestDataHolder.GetString2(116083))))
            ComboTextAssigner.SetText(cmb_TypeOfIncomeStatement, KeyConverter.ToKey(RowFieldReader.GetColumnValue(DataRowAccessor.GetRow(RowCollectionProvider.GetRows(TableAccess.GetTable(DataSetAccessor.GetTables(_dataSet), ManifestKeyHolder.GetInt(100616))), ManifestKeyHolder.GetInt(100620)), ManifestDataHolder.GetString2(116120))))
            ComboTextAssigner.SetText(cmb_TypeOfCashFlow, KeyConverter.ToKey(RowFieldReader.GetColumnValue(DataRowAccessor.GetRow(RowCollectionProvider.GetRows(TableAccess.GetTable(DataSetAccessor.GetTables(_dataSet), ManifestKeyHolder.GetInt(100624))), ManifestKeyHolder.GetInt(100628)), ManifestDataHolder.GetString2(116163))))
            ComboTextAssigner.SetText(cmb_NatureOfReport, KeyConverter.ToKey(RowFieldReader.GetColumnValue(DataRowAccessor.GetRow(RowCollectionProvider.GetRows(TableAccess.GetTable(DataSetAccessor.GetTables(_dataSet), ManifestKeyHolder.GetInt(100632))), ManifestKeyHolder.GetInt(100636)), ManifestDataHolder.GetString2(116192))))

            ControlTextWriter.SetText(txt_McaUserid, KeyConverter.ToKey(RowFieldReader.GetColumnValue(DataRowAccessor.GetRow(RowCollectionProvider.GetRows(TableAccess.GetTable(DataSetAccessor.GetTables(_dataSet), ManifestKeyHolder.GetInt(100640))), ManifestKeyHolder.GetInt(100644)), ManifestDataHolder.GetString2(116221))))
            ControlTextWriter.SetText(txt_mcapassword, KeyConverter.ToKey(RowFieldReader.GetColumnValue(DataRowAccessor.GetRow(RowCollectionProvider.GetRows(TableAccess.GetTable(DataSetAccessor.GetTables(_dataSet), ManifestKeyHolder.GetInt(100648))), ManifestKeyHolder.GetInt(100652)), ManifestDataHolder.GetString2(116236))))

            ' ConditionalEqualityChecker compares the column value with a key value, with a flag
            ' from another key; the result picks one of two fixed indices for cmb_comptype.
            If ConditionalEqualityChecker.AreEqual(RowFieldReader.GetColumnValue(DataRowAccessor.GetRow(RowCollectionProvider.GetRows(TableAccess.GetTable(DataSetAccessor.GetTables(_dataSet), ManifestKeyHolder.GetInt(100656))), ManifestKeyHolder.GetInt(100660)), ManifestDataHolder.GetString2(116251)), ManifestKeyHolder.GetInt(100664), ManifestKeyHolder.GetInt(100668) <> 0) Then
                ComboIndexSelector.SetIndex(cmb_comptype, ManifestKeyHolder.GetInt(100672))
            Else
                ComboIndexSelector.SetIndex(cmb_comptype, ManifestKeyHolder.GetInt(100676))
            End If


            If ConditionalEqualityChecker.AreEqual(RowFieldReader.GetColumnValue(DataRowAccessor.GetRow(RowCollectionProvider.GetRows(TableAccess.GetTable(DataSetAccessor.GetTables(_dataSet), ManifestKeyHolder.GetInt(100680))), ManifestKeyHolder.GetInt(100684)), ManifestDataHolder.GetString2(116268)), ManifestKeyHolder.GetInt(100688), ManifestKeyHolder.GetInt(100692) <> 0) Then
                CheckBoxStateSetter.SetChecked(che_SubsidiaryAvail, ManifestKeyHolder.GetInt(100696) <> 0)
            Else
                CheckBoxStateSetter.SetChecked(che_SubsidiaryAvail, ManifestKeyHolder.GetInt(100700) <> 0)
            End If

            ' In the non-matching branch the "yes" radio button is checked and OnHoldingYesChanged
            ' is called directly with Nothing for sender and args, so that handler must accept
            ' null arguments. The "no" branch calls no handler.
            If ConditionalEqualityChecker.AreEqual(RowFieldReader.GetColumnValue(DataRowAccessor.GetRow(RowCollectionProvider.GetRows(TableAccess.GetTable(DataSetAccessor.GetTables(_dataSet), ManifestKeyHolder.GetInt(100704))), ManifestKeyHolder.GetInt(100708)), ManifestDataHolder.GetString2(116299)), ManifestKeyHolder.GetInt(100712), ManifestKeyHolder.GetInt(100716) <> 0) Then
                SelectionSetter.SetChecked(rbtn_holdingno, ManifestKeyHolder.GetInt(100720) <> 0)
            Else
                SelectionSetter.SetChecked(rbn_holdingyes, ManifestKeyHolder.GetInt(100724) <> 0)
                OnHoldingYesChanged(Nothing, Nothing)
            End If
            ' Same pattern as the holding check: the "yes" branch also calls OnRpYesChanged
            ' directly with Nothing arguments.
            If ConditionalEqualityChecker.AreEqual(RowFieldReader.GetColumnValue(DataRowAccessor.GetRow(RowCollectionProvider.GetRows(TableAccess.GetTable(DataSetAccessor.GetTables(_dataSet), ManifestKeyHolder.GetInt(100728))), ManifestKeyHolder.GetInt(100732)), ManifestDataHolder.GetString2(116328)), ManifestKeyHolder.GetInt(100736), ManifestKeyHolder.GetInt(100740) <> 0) Then
                SelectionSetter.SetChecked(rbtn_RPno, ManifestKeyHolder.GetInt(100744) <> 0)
            Else
                SelectionSetter.SetChecked(rbtn_RPyes, ManifestKeyHolder.GetInt(100748) <> 0)
                OnRpYesChanged(Nothing, Nothing)
            End If
            ' Same pattern again; OnScYesChanged runs only when the "yes" radio button is chosen.
            If ConditionalEqualityChecker.AreEqual(RowFieldReader.GetColumnValue(DataRowAccessor.GetRow(RowCollectionProvider.GetRows(TableAccess.GetTable(DataSetAccessor.GetTables(_dataSet), ManifestKeyHolder.GetInt(100752))), ManifestKeyHolder.GetInt(100756)), ManifestDataHolder.GetString2(116353)), ManifestKeyHolder.GetInt(100760), ManifestKeyHolder.GetInt(100764) <> 0) Then
                SelectionSetter.SetChecked(rbtn_SCno, ManifestKeyHolder.GetInt(100768) <> 0)
            Else
                SelectionSetter.SetChecked(rbtn_SCyes, ManifestKeyHolder.GetInt(100772) <> 0)
                OnScYesChanged(Nothing, Nothing)
            End If

            ' cmb_listedcom gets one of two fixed texts depending on whether the column value
            ' equals the key value.
            If ConditionalEqualityChecker.AreEqual(RowFieldReader.GetColumnValue(DataRowAccessor.GetRow(RowCollectionProvider.GetRows(TableAccess.GetTable(DataSetAccessor.GetTables(_dataSet), ManifestKeyHolder.GetInt(100776))), ManifestKeyHolder.GetInt(100780)), ManifestDataHolder.GetString2(116388)), ManifestKeyHolder.GetInt(100784), ManifestKeyHolder.GetInt(100788) <> 0) Then
                ComboTextAssigner.SetText(cmb_listedcom, ManifestDataHolder.GetString2(108167))
            Else
                ComboTextAssigner.SetText(cmb_listedcom, ManifestDataHolder.GetString2(108174))
            End If

            ' The value is passed through SessionState.Clean and converted to a string before the
            ' comparison; CompareString returning 0 means the two strings are equal, which picks
            ' the first checked state for Chk_YrOfOp.
            If App.StringComparer.CompareString(StringConverter2.AsString(SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(DataRowAccessor.GetRow(RowCollectionProvider.GetRows(TableAccess.GetTable(DataSetAccessor.GetTables(_dataSet), ManifestKeyHolder.GetInt(100792))), ManifestKeyHolder.GetInt(100796)), ManifestDataHolder.GetString2(116415))))), ManifestDataHolder.GetString2(12221), ManifestKeyHolder.GetInt(100800) <> 0) = 0 Then
                CheckBoxStateSetter.SetChecked(Chk_YrOfOp, ManifestKeyHolder.GetInt(100804) <> 0)
            Else
                CheckBoxStateSetter.SetChecked(Chk_YrOfOp, ManifestKeyHolder.GetInt(100808) <> 0)
            End If

        Catch ex As Exception
            ' Any failure while reading the row stops the copying at that field; controls set
            ' before the failure keep their new values.
            ErrorLogger.LogException(ex)
            ErrorHandler.Recover()
        End Try

    End Sub

#End Region

    ''' <summary>
    ''' Queries a DataTable whose query text embeds AppSettings.SessionTimeout, then copies one
    ''' column of the row at a key index into txt_displayname. It uses the same file string as
    ''' LoadLookupData.
    ''' </summary>
    Private Sub LoadDisplayName()
        Try

            Dim adspCinCompDis As DataTable = DataTableFactory.CreateTable()
            Dim pdbFileData As String = FilterBuilder3.BuildFilter(ManifestDataHolder.GetString2(57823), AppPaths2.GetYear(), ManifestDataHolder.GetString2(108691))
            _remoteServer.InitialiseConn(AppSettings.ReportSubtitle, pdbFileData, AppPaths2.GetYear(), ManifestKeyHolder.GetInt(100812))
            ' The query text is built by appending the session value, converted by
            ' IndexFormatter.ToText, to a fixed string.
            _remoteServer.GetDataTable(AppSettings.ReportSubtitle, FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(116434), IndexFormatter.ToText(AppSettings.SessionTimeout)), AppSettings.LastMessage, adspCinCompDis, ManifestDataHolder.GetString2(5448))
            ' If the row cannot be read, the exception is caught below and txt_displayname keeps
            ' its previous text.
            ControlTextWriter.SetText(txt_displayname, KeyConverter.ToKey(RowFieldReader.GetColumnValue(DataRowAccessor.GetRow(RowCollectionProvider.GetRows(adspCinCompDis), ManifestKeyHolder.GetInt(100816)), ManifestDataHolder.GetString2(116521))))
        Catch ex As Exception
            ErrorLogger.LogException(ex)
            ErrorHandler.Recover()
        End Try
    End Sub

#Region "CompanyLogo"
    ''' <summary>
    ''' Resets the company type by index and clears the name, display name, address, PIN and PAN
    ''' boxes. Country, state and the capital fields are not touched, so they keep what was last
    ''' set.
    ''' </summary>
    Private Sub ClearCompanyFields()

        ComboIndexSelector.SetIndex(cmb_comptype, ManifestKeyHolder.GetInt(100820))

        TextClearer.Clear(txt_Name)
        TextClearer.Clear(txt_displayname)
        TextClearer.Clear(txt_AddLine1)
        TextClearer.Clear(txt_AddLine2)
        TextClearer.Clear(txt_City)
        TextClearer.Clear(txt_District)

        TextClearer.Clear(txt_PinCode)
        TextClearer.Clear(txt_CompanyPAN)
    End Sub

#End Region

#Region "FetchDataFromCin"

    ''' <summary>
    ''' Selects a cmb_state entry from a state code or name. An empty input leaves the selection as
    ''' it is.
    ''' </summary>
    Private Sub SelectStateByName(ByVal pState As String)

        If Not StringChecker.IsEmpty(pState) Then
            Dim NewString As String = StringConverter2.AsString(pState)
            ' A value starting with a given prefix is replaced by a fixed string before matching,
            ' so that variant maps onto a single entry.
            If PrefixMatcher.StartsWith(NewString, ManifestDataHolder.GetString2(116544), ManifestKeyHolder.GetInt(100824)) Then
                NewString = ManifestDataHolder.GetString2(116565)
            End If

            ' Short strings, up to the length key, are treated as codes and looked up in
            ' ItemData2; the position found is used directly as the combo index, which works
            ' because LoadStates keeps ItemData2 aligned with the items.
            If CountChecker.GetLength(NewString) <= ManifestKeyHolder.GetInt(100828) Then
                ComboIndexSelector.SetIndex(cmb_state, ListIndexFinder.IndexOf(cmb_state.ItemData2, NewString))
            Else
                ' Longer strings are matched by scanning item text and selecting the first item
                ' that starts with the value. If none matches, the loop ends and the selection is
                ' not changed.
                For i As Integer = ManifestKeyHolder.GetInt(100836) To ItemCountReader.Count(ComboItemsProvider.GetItems(cmb_state)) - ManifestKeyHolder.GetInt(100832) Step ManifestKeyHolder.GetInt(100844)
                    If PrefixMatcher.StartsWith(StringConverter2.AsString(KeyConverter.ToKey(ComboItemReader.GetItem(ComboItemsProvider.GetItems(cmb_state), i))), NewString, ManifestKeyHolder.GetInt(100840)) Then
                        ComboIndexSelector.SetIndex(cmb_state, i)
                        Exit For
                    End If
                Next
            End If
        End If


    End Sub

#End Region

    ''' <summary>
    ''' Makes sure an MCA user id and password are available. AppSettings.ImageUrl and
    ''' AppSettings.IconName hold the values copied from txt_McaUserid and txt_mcapassword. When
    ''' either setting is empty, both text boxes must be filled; they are then copied into the
    ''' settings. When both settings are set and either box is empty, both boxes are refilled from
    ''' the settings. PrefillFromMca exits when this returns False.
    ''' </summary>
    Private Function ValidateMcaCredentials() As Boolean

        If StringChecker.IsEmpty(AppSettings.ImageUrl) OrElse StringChecker.IsEmpty(AppSettings.IconName) Then
            If StringChecker.IsEmpty(TextBoxReader.GetText(txt_McaUserid)) OrElse StringChecker.IsEmpty(TextBoxReader.GetText(txt_mcapassword)) Then
                ' Both boxes are required here. The message is shown, the user id box gets focus,
                ' and the key-derived result is returned before anything is copied to the
                ' settings.
                Dim dr_HO As DialogResult = MessageBoxPresenter.Show(ManifestDataHolder.GetString2(116584), ManifestDataHolder.GetString2(98222), ManifestKeyHolder.GetInt(100848), ManifestKeyHolder.GetInt(100852))
                Dim focused As Boolean = ControlFocuser.Focus(txt_McaUserid)
                Return ManifestKeyHolder.GetInt(100856) <> 0
            Else
                AppSettings.ImageUrl = StringConverter2.AsString(TextBoxReader.GetText(txt_McaUserid))
                AppSettings.IconName = StringConverter2.AsString(TextBoxReader.GetText(txt_mcapassword))

            End If
        Else

            ' Both boxes are overwritten from the settings when either is empty, so a partly typed
            ' pair is replaced by the stored pair.
            If StringChecker.IsEmpty(TextBoxReader.GetText(txt_McaUserid)) OrElse StringChecker.IsEmpty(TextBoxReader.GetText(txt_mcapassword)) Then
                ControlTextWriter.SetText(txt_McaUserid, AppSettings.ImageUrl)
                ControlTextWriter.SetText(txt_mcapassword, AppSettings.IconName)

            End If
        End If

        Return ManifestKeyHolder.GetInt(100860) <> 0
    End Function

    ''' <summary>
    ''' Fills the company fields from a CIN. It first tries SessionState.FetchFromCin, then
    ''' FetchCompanyMasterData, and only when both give no company name does it check credentials
    ''' and run the captcha dialog before calling FetchCompanyMasterData again. A result counts as
    ''' found only when it is not Nothing and Company_Name is not empty.
    ''' </summary>
    Private Sub PrefillFromMca(ByVal sender As Object, ByVal e As EventArgs) Handles btn_prefill.Click
        Try
            Dim V_Vnumber As String = StringConverter2.AsString(TextBoxReader.GetText(txt_CIN))

            ' The CIN must have exactly the length given by the key; any other length shows a
            ' message, focuses txt_CIN and stops before the wait form opens.
            If CountChecker.GetLength(V_Vnumber) <> ManifestKeyHolder.GetInt(100868) Then
                Dim dr_Cin As DialogResult = MessageBoxPresenter.Show(ManifestDataHolder.GetString2(116681), ManifestDataHolder.GetString2(98090), ManifestKeyHolder.GetInt(100872), ManifestKeyHolder.GetInt(100876))
                Dim focused As Boolean = ControlFocuser.Focus(txt_CIN)
                Exit Sub
            End If

            AppSettings.WaitForm = New frm_wait()
            FormShower.Show(AppSettings.WaitForm)
            ' Pending window messages are processed so the wait form can paint before the blocking
            ' lookups run on this thread.
            PendingEventsProcessor.Process()

            Dim objComPrefil As Cls_ComPrefil = SessionState.FetchFromCin(V_Vnumber)

            If objComPrefil Is Nothing OrElse StringChecker.IsEmpty(objComPrefil.Company_Name) Then
                objComPrefil = FetchCompanyMasterData()

                If objComPrefil Is Nothing OrElse StringChecker.IsEmpty(objComPrefil.Company_Name) Then

                    If ValidateMcaCredentials() = False Then
                        ' Exit Sub inside the Try still runs the Finally block, so the wait form
                        ' is closed on this path too.
                        Exit Sub
                    End If
                    ' The captcha dialog is shown again for as long as AppSettings.AllowEdit is
                    ' True after it closes; the flag is then reset from a key so a later prefill
                    ' starts with a known value.
                    Do
                        SessionState.ShowError(ManifestDataHolder.GetString2(116706))

                        Dim MasterCaptchaDet As New frm_Captcha_New()

                        Try
                            MasterCaptchaDet.SendoptionNew(V_Vnumber)
                            FormStartPositionSetter.Apply(MasterCaptchaDet, ManifestKeyHolder.GetInt(100880))
                            Dim dr_Document As DialogResult = DialogRunner.Run(MasterCaptchaDet)
                        Finally
                            If MasterCaptchaDet IsNot Nothing Then
                                ComponentDisposer.DisposeUtil(MasterCaptchaDet)
                            End If
                        End Try
                    Loop While AppSettings.AllowEdit
                    AppSettings.AllowEdit = ManifestKeyHolder.GetInt(100884) <> 0
                    objComPrefil = FetchCompanyMasterData()

                End If
            End If

            ' Empty credential boxes are filled from the stored settings, which
            ' ValidateMcaCredentials may have set during this call.
            If StringChecker.IsEmpty(TextBoxReader.GetText(txt_McaUserid)) Then
                ControlTextWriter.SetText(txt_McaUserid, AppSettings.ImageUrl)
            End If
            If StringChecker.IsEmpty(TextBoxReader.GetText(txt_mcapassword)) Then
                ControlTextWriter.SetText(txt_mcapassword, AppSettings.IconName)
            End If

            If objComPrefil Is Nothing OrElse StringChecker.IsEmpty(objComPrefil.Company_Name) Then

                ' When nothing was found, a message is shown and ClearCompanyFields empties the
                ' main fields so that details from an earlier company are not left on the form.
                Dim deerg As DialogResult = MessageBoxPresenter.Show(ManifestDataHolder.GetString2(116747), ManifestDataHolder.GetString2(99458), ManifestKeyHolder.GetInt(100888), ManifestKeyHolder.GetInt(100892))

                ClearCompanyFields()
            Else
                ControlTextWriter.SetText(txt_displayname, objComPrefil.Company_Name)
                ControlTextWriter.SetText(txt_Name, objComPrefil.Company_Name)
                ' The company type is picked by testing whether Class_of_Company starts with a
                ' fixed prefix; any other value, including an empty one, selects the second text.
                If PrefixMatcher.StartsWith(objComPrefil.Class_of_Company, ManifestDataHolder.GetString2(116798), ManifestKeyHolder.GetInt(100896)) Then
                    ComboTextAssigner.SetText(cmb_comptype, ManifestDataHolder.GetString2(106854))
                Else
                    ComboTextAssigner.SetText(cmb_comptype, ManifestDataHolder.GetString2(116813))
                End If

                ControlTextWriter.SetText(txt_AddLine1, objComPrefil.AddLine1)
                ControlTextWriter.SetText(txt_AddLine2, objComPrefil.AddLine2)
                ControlTextWriter.SetText(txt_City, objComPrefil.CIty)
                ControlTextWriter.SetText(txt_District, objComPrefil.District)
                ControlTextWriter.SetText(txt_PinCode, objComPrefil.PinCode)

                ComboTextAssigner.SetText(cmb_country, objComPrefil.Country)
                ' The state goes through SelectStateByName instead of being set as text, so both a
                ' short code and a full name can select a loaded entry.
                SelectStateByName(objComPrefil.State)
                ControlTextWriter.SetText(txt_CompanyPAN, objComPrefil.Pan)

                ' Capital amounts are doubles formatted through DoubleFormatter before they are
                ' written to the text boxes.
                ControlTextWriter.SetText(txt_authorized, DoubleFormatter.Format(objComPrefil.Authorised_Capital))
                ControlTextWriter.SetText(txt_paidup, DoubleFormatter.Format(objComPrefil.Paid_up_Capital))

            End If

        Catch ex As Exception
            ErrorLogger.LogException(ex)
            ' The shown error joins a fixed message with the formatted exception message, so the
            ' user sees the underlying cause.
            SessionState.ShowError(FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(116842), ExceptionFormatter.FormatMessage(ex)))
            ErrorHandler.Recover()
        Finally
            ' The wait form is closed only if it exists and is still open; the reference in
            ' AppSettings.WaitForm is kept after closing.
            If AppSettings.WaitForm IsNot Nothing Then
                If Not FormOpenChecker.IsClosed(AppSettings.WaitForm) Then
                    FormCloser.Close(AppSettings.WaitForm)
                End If
            End If

        End Try

    End Sub

    ''' <summary>
    ''' Three late-bound member calls are chained. Each one gets an argument array with as many
    ''' empty slots as its key gives, because New Object(n - 1) creates n elements. The final result
    ''' is converted by IntConverter.ToInteger.
    ''' </summary>
    Private Function InvokeAndConvertToInt(ByVal target As Object) As Integer
        ' The first two calls use the same member name and the third uses a different one, so each
        ' call runs on the result of the previous one, not on the original target.
        Return IntConverter.ToInteger(MemberInvoker2.InvokeSheetMember(MemberInvoker2.InvokeSheetMember(MemberInvoker2.InvokeSheetMember(target, Nothing, ManifestDataHolder.GetString2(116883), New Object(ManifestKeyHolder.GetInt(100900) - 1) {}, Nothing, Nothing, Nothing), Nothing, ManifestDataHolder.GetString2(116883), New Object(ManifestKeyHolder.GetInt(100904) - 1) {}, Nothing, Nothing, Nothing), Nothing, ManifestDataHolder.GetString2(116896), New Object(ManifestKeyHolder.GetInt(100908) - 1) {}, Nothing, Nothing, Nothing))
    End Function


    ''' <summary>
    ''' Checks the required fields in a fixed order and stops at the first failure. The result
    ''' starts at a key-derived value, and only reaching the end sets the success value, so any
    ''' failed check or caught exception returns the initial value.
    ''' </summary>
    Private Function ValidateInputs() As Boolean
        ValidateInputs = ManifestKeyHolder.GetInt(100912) <> 0
        Try

            ' Each blank check trims the text first, so input made only of spaces counts as empty.
            If TextLengthReader.GetLength(TextTrimmer.Trim(TextBoxReader.GetText(txt_displayname))) = 0 Then
                Dim zap_msg As MsgBoxResult = MessageBoxHelper.Show(ManifestDataHolder.GetString2(116913), ManifestKeyHolder.GetInt(100916), ManifestDataHolder.GetString2(39993))

                TabSelector.SelectTab(TabControl1, ManifestKeyHolder.GetInt(100920))
                Dim focused As Boolean = ControlFocuser.Focus(txt_displayname)
                Exit Function
            End If


            If TextLengthReader.GetLength(TextTrimmer.Trim(TextBoxReader.GetText(txt_Name))) = 0 Then
                Dim zap_msg As MsgBoxResult = MessageBoxHelper.Show(ManifestDataHolder.GetString2(116964), ManifestKeyHolder.GetInt(100924), ManifestDataHolder.GetString2(39993))

                TabSelector.SelectTab(TabControl1, ManifestKeyHolder.GetInt(100928))

                Dim focused As Boolean = ControlFocuser.Focus(txt_Name)
                Exit Function
            End If

            ' In this check the tab is selected and the box focused before the message is shown;
            ' the other checks show the message first.
            If TextLengthReader.GetLength(TextTrimmer.Trim(TextBoxReader.GetText(txt_Login))) = 0 Then
                TabSelector.SelectTab(TabControl1, ManifestKeyHolder.GetInt(100932))

                Dim focused As Boolean = ControlFocuser.Focus(txt_Login)
                Dim zap_msg As MsgBoxResult = MessageBoxHelper.Show(ManifestDataHolder.GetString2(117015), ManifestKeyHolder.GetInt(100936), ManifestDataHolder.GetString2(39993))
                Exit Function
            End If

            If TextLengthReader.GetLength(TextTrimmer.Trim(TextBoxReader.GetText(txt_Password))) = 0 Then
                Dim zap_msg As MsgBoxResult = MessageBoxHelper.Show(ManifestDataHolder.GetString2(117062), ManifestKeyHolder.GetInt(100940), ManifestDataHolder.GetString2(39993))

                TabSelector.SelectTab(TabControl1, ManifestKeyHolder.GetInt(100944))

                Dim focused As Boolean = ControlFocuser.Focus(txt_Password)

                Exit Function
            End If


            ' CompareString returns a nonzero value when the two texts differ, with case handling
            ' set by the flag key. The password and confirmation are compared untrimmed.
            If App.StringComparer.CompareString(TextBoxReader.GetText(txt_Password), TextBoxReader.GetText(txt_Confirm), ManifestKeyHolder.GetInt(100948) <> 0) <> 0 Then
                Dim zap_msg As MsgBoxResult = MessageBoxHelper.Show(ManifestDataHolder.GetString2(117105), ManifestKeyHolder.GetInt(100952), Nothing)

                TabSelector.SelectTab(TabControl1, ManifestKeyHolder.GetInt(100956))
                Dim focused As Boolean = ControlFocuser.Focus(txt_Confirm)


                Exit Function
            End If

            If TextLengthReader.GetLength(TextTrimmer.Trim(TextBoxReader.GetText(txt_CompanyPAN))) = 0 Then
                Dim zap_msg As MsgBoxResult = MessageBoxHelper.Show(ManifestDataHolder.GetString2(117146), ManifestKeyHolder.GetInt(100960), ManifestDataHolder.GetString2(39993))

                TabSelector.SelectTab(TabControl1, ManifestKeyHolder.GetInt(100964))

                Dim focused As Boolean = ControlFocuser.Focus(txt_CompanyPAN)
                Exit Function
            End If


            ' The PAN format is checked by StringTable.IsValidPan only when the length is above
            ' the key value, so a shorter non-blank PAN passes this step. This failure shows a
            ' message but does not switch tabs or move focus.
            If CountChecker.GetLength(TextBoxReader.GetText(txt_CompanyPAN)) > ManifestKeyHolder.GetInt(100968) Then
                If Not StringTable.IsValidPan(StringConverter2.AsString(TextBoxReader.GetText(txt_CompanyPAN))) Then

                    Dim zap_msg As DialogResult = MessageService.Show(ManifestDataHolder.GetString2(117179), ManifestDataHolder.GetString2(117206))

                    Exit Function
                End If
            End If

            ' Only a blank CIN is refused here; the exact length rule applies only in
            ' PrefillFromMca.
            If TextLengthReader.GetLength(TextTrimmer.Trim(TextBoxReader.GetText(txt_CIN))) = 0 Then
                Dim a As MsgBoxResult = MessageBoxHelper.Show(ManifestDataHolder.GetString2(117259), ManifestKeyHolder.GetInt(100972), ManifestDataHolder.GetString2(39993))

                TabSelector.SelectTab(TabControl1, ManifestKeyHolder.GetInt(100976))

                Dim focused As Boolean = ControlFocuser.Focus(txt_CIN)
                Exit Function
            End If

            ' Compares the state text with the placeholder entry added first by LoadStates, so a
            ' save is refused until a real state is selected.
            If App.StringComparer.CompareString(ComboSelection.GetText(cmb_state), ManifestDataHolder.GetString2(95840), ManifestKeyHolder.GetInt(100980) <> 0) = 0 Then


                Dim zap_msg As MsgBoxResult = MessageBoxHelper.Show(ManifestDataHolder.GetString2(92164), ManifestKeyHolder.GetInt(100984), ManifestDataHolder.GetString2(39993))

                TabSelector.SelectTab(TabControl1, ManifestKeyHolder.GetInt(100988))

                Dim focused As Boolean = ControlFocuser.Focus(cmb_state)
                Exit Function
            End If


            ' A blank state text is refused separately, which covers text that matches no loaded
            ' entry and leaves the combo empty.
            If TextLengthReader.GetLength(TextTrimmer.Trim(ComboSelection.GetText(cmb_state))) = 0 Then

                Dim a As MsgBoxResult = MessageBoxHelper.Show(ManifestDataHolder.GetString2(117292), ManifestKeyHolder.GetInt(100992), ManifestDataHolder.GetString2(39993))

                TabSelector.SelectTab(TabControl1, ManifestKeyHolder.GetInt(100996))

                Dim focused As Boolean = ControlFocuser.Focus(cmb_state)

                Exit Function
            End If


            ValidateInputs = ManifestKeyHolder.GetInt(101000) <> 0
        Catch ex As Exception
            ErrorLogger.LogException(ex)
            ErrorHandler.Recover()
        End Try
    End Function

#Region "Calculate Actual Capital"
    Private Sub ResetPrefTotal()
    End Sub

    Private Sub CalculatePrefTotal()
        Dim AuthoCapital As Double
        Dim nominalValue As Double
        Try
            AuthoCapital = App.Converter.ToDouble(TextBoxReader.GetText(txt_PrefNo))
            nominalValue = App.Converter.ToDouble(TextBoxReader.GetText(txt_PrefNominal))
            ControlTextWriter.SetText(txt_PrefTotal, DoubleBoxer.ToText(AuthoCapital * nominalValue))
        Catch ex As Exception
            ErrorLogger.LogException(ex)
            ErrorHandler.Recover()
        End Try

    End Sub

    ''' <summary>
    ''' Has no Handles clause, so it runs only when attached with AddHandler or called directly.
    ''' </summary>
    Private Sub OnPrefReset(sender As Object, e As EventArgs)
        ResetPrefTotal()

    End Sub

    ''' <summary>
    ''' The Handles clause ties recalculation to txt_PrefNominal.TextChanged; editing txt_PrefNo
    ''' does not trigger this handler.
    ''' </summary>
    Private Sub OnPrefCalculate(sender As Object, e As EventArgs) Handles txt_PrefNominal.TextChanged
        CalculatePrefTotal()

    End Sub
#End Region


End Class
