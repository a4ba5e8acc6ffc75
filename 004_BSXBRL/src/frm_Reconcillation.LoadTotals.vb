' Fills and recalculates a share-reconciliation form. Two form-level datasets, _reconcileData and
' _offeringData, are fetched through _remoteServer. The year combo decides which rows fill the
' type combo, and choosing a type pulls opening, closing and movement figures into the text boxes.
' cmb_Type.Items and cmb_Type.ItemData are kept as parallel lists, and _selectedRow, set in
' OnYearSelected, carries the year choice into the closing-row filter. The Handles clauses chain
' the arithmetic handlers: component boxes feed the totals, the totals feed the ending figures,
' and the ending figures feed the differences.
Partial Public Class frm_Reconcillation
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Passes an empty string to every increase, decrease and ending box, for both share counts and
    ''' values; the opening, closing and difference boxes are not touched here. The component boxes
    ''' have TextChanged handlers, so clearing them can re-run the sum handlers, which then
    ''' recompute the totals from whatever the boxes now hold.
    ''' </summary>
    Private Sub ResetTextBoxes()
        App.ControlTextWriter.SetText(txt_IncNumPublicOffering, "")
        App.ControlTextWriter.SetText(txt_IncNumBonusShares, "")
        App.ControlTextWriter.SetText(txt_IncNumRights, "")
        App.ControlTextWriter.SetText(txt_IncNumPlacement, "")
        App.ControlTextWriter.SetText(txt_IncNumAllotment, "")
        App.ControlTextWriter.SetText(txt_IncNumCash, "")
        App.ControlTextWriter.SetText(txt_IncNumAmalgamation, "")
        App.ControlTextWriter.SetText(txt_IncNumOtherShares, "")
        App.ControlTextWriter.SetText(txt_IncNumSecurities, "")
        App.ControlTextWriter.SetText(txt_IncNumTotal, "")
        App.ControlTextWriter.SetText(txt_IncValPublicOffering, "")
        App.ControlTextWriter.SetText(txt_IncValBonusShares, "")
        App.ControlTextWriter.SetText(txt_IncValRights, "")
        App.ControlTextWriter.SetText(txt_IncValPlacement, "")
        App.ControlTextWriter.SetText(txt_IncValAllotment, "")
        App.ControlTextWriter.SetText(txt_IncValCash, "")
        App.ControlTextWriter.SetText(txt_IncValAmalgamation, "")
        App.ControlTextWriter.SetText(txt_IncValOtherShares, "")
        App.ControlTextWriter.SetText(txt_IncValSecurities, "")
        App.ControlTextWriter.SetText(txt_IncValTotal, "")
        App.ControlTextWriter.SetText(txt_DecNumRedeemed, "")
        App.ControlTextWriter.SetText(txt_DecNumBoughtBack, "")
        App.ControlTextWriter.SetText(txt_DecNumOtherShares, "")
        App.ControlTextWriter.SetText(txt_DecNumTotal, "")
        App.ControlTextWriter.SetText(txt_DecValRedeemed, "")
        App.ControlTextWriter.SetText(txt_DecValBoughtBack, "")
        App.ControlTextWriter.SetText(txt_DecValOtherShares, "")
        App.ControlTextWriter.SetText(txt_DecValTotal, "")
        App.ControlTextWriter.SetText(txt_NumEnding, "")
        App.ControlTextWriter.SetText(txt_ValEnding, "")
    End Sub

    Private Sub LoadReconciliationData()
        ' The connection filter is built from the connection string, the user name and two
        ' manifest strings. The same three lines appear in LoadPreviousData and
        ' RefreshReconciliation, so all three fetches share this filter and differ only in the
        ' integer key given to InitialiseConn and the names given to GetDataSet.
        Dim whereclause As String = App.FilterBuilder2.Build(App.AppSettings.ConnectionString, App.ManifestDataHolder.GetString2(3019), App.AppSettings.UserName, App.ManifestDataHolder.GetString2(223549))
        ' The If operator substitutes an empty string when BuildFilter returns Nothing, so ToText
        ' below never receives Nothing.
        Dim strObservation As Object = If(App.FilterBuilder.BuildFilter(App.ManifestDataHolder.GetString2(57823), whereclause), "")
        ' A fresh DataSet replaces _reconcileData on every call, so a reload discards the tables
        ' of any earlier fetch instead of adding to them.
        _reconcileData = App.DataSetFactory.CreateDataSet()
        ' InitialiseConn is called before GetDataSet on every fetch; its integer key is the only
        ' argument that differs from the connection set up in LoadPreviousData.
        _remoteServer.InitialiseConn(App.AppSettings.ReportSubtitle, App.StringConverter.ToText(strObservation), App.AppPaths2.GetCustomerDb(), App.ManifestKeyHolder.GetInt(155012))
        ' The last argument is manifest string 12940, the same string OnYearSelected and
        ' RefreshReconciliation pass to TableLookup.GetTable, so it serves as the table name and
        ' the three places must stay in step.
        _remoteServer.GetDataSet(App.AppSettings.ReportSubtitle, App.ManifestDataHolder.GetString2(230344), App.AppSettings.LastMessage, _reconcileData, App.ManifestDataHolder.GetString2(12940))
    End Sub

    Private Sub LoadPreviousData()
        ' _offeringData is replaced before the connection is built; GetDataSet below fills this
        ' new DataSet.
        _offeringData = App.DataSetFactory.CreateDataSet()
        Dim whereclause As String = App.FilterBuilder2.Build(App.AppSettings.ConnectionString, App.ManifestDataHolder.GetString2(3019), App.AppSettings.UserName, App.ManifestDataHolder.GetString2(223549))
        Dim strObservation As Object = If(App.FilterBuilder.BuildFilter(App.ManifestDataHolder.GetString2(57823), whereclause), "")
        _remoteServer.InitialiseConn(App.AppSettings.ReportSubtitle, App.StringConverter.ToText(strObservation), App.AppPaths2.GetCustomerDb(), App.ManifestKeyHolder.GetInt(155016))
        ' Fills _offeringData under manifest string 223501, the name RefreshReconciliation uses to
        ' find the offering rows for the chosen type.
        _remoteServer.GetDataSet(App.AppSettings.ReportSubtitle, App.ManifestDataHolder.GetString2(230478), App.AppSettings.LastMessage, _offeringData, App.ManifestDataHolder.GetString2(223501))
    End Sub

    ''' <summary>
    ''' Rebuilds cmb_Type for the year just chosen. Items and ItemData are cleared together, and
    ''' each matching row adds exactly one entry to each, so index i of the combo lines up with
    ''' index i of ItemData. RefreshReconciliation relies on that pairing to find the key of the
    ''' selected type.
    ''' </summary>
    Private Sub OnYearSelected(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmb_Year.SelectedIndexChanged
        App.ComboItemsClearer.ClearItems(App.ComboItemsProvider.GetItems(cmb_Type))
        App.ListClearer.Clear(cmb_Type.ItemData)
        ' When the year text matches manifest string 223249, the handler moves the combo to a
        ' manifest index and returns with cmb_Type left empty; a zero from CompareString counts as
        ' a match. InitialiseForm puts this text in cmb_Year, and this exit comes before
        ' _reconcileData is read.
        If App.StringComparer.CompareString(App.ComboSelection.GetText(cmb_Year), App.ManifestDataHolder.GetString2(223249), App.ManifestKeyHolder.GetInt(155020) <> 0) = 0 Then
            ' Setting the index here may raise SelectedIndexChanged again, and the handler then
            ' runs once more with the text of the item at that index.
            App.ComboIndexSelector.SetSelectedIndex(cmb_Year, App.ManifestKeyHolder.GetInt(155024))
            Exit Sub
        End If
        ' A nonzero CountChecker result on the year text is required before anything is loaded; a
        ' zero result leaves cmb_Type empty.
        If App.CountChecker.Check(App.StringConverter2.AsString(App.ComboSelection.GetText(cmb_Year))) <> 0 Then
            ' Two year texts pick _selectedRow: manifest string 25800 converts DefaultDateFormat
            ' and 25846 converts DefaultNumberFormat. Any other text leaves _selectedRow at the
            ' value from the previous selection, and both the filter below and the closing totals
            ' in RefreshReconciliation keep using that earlier value.
            If App.StringComparer.CompareString(App.StringConverter2.AsString(App.ComboSelection.GetText(cmb_Year)), App.ManifestDataHolder.GetString2(25800), App.ManifestKeyHolder.GetInt(155028) <> 0) = 0 Then
                _selectedRow = App.CodeConverter.ToCode(App.AppSettings.DefaultDateFormat)
            ElseIf App.StringComparer.CompareString(App.StringConverter2.AsString(App.ComboSelection.GetText(cmb_Year)), App.ManifestDataHolder.GetString2(25846), App.ManifestKeyHolder.GetInt(155032) <> 0) = 0 Then
                _selectedRow = App.CodeConverter.ToCode(App.AppSettings.DefaultNumberFormat)
            End If
            Dim OK1 As Integer = App.ManifestKeyHolder.GetInt(155036)
            Dim ShareType As String = App.ManifestDataHolder.GetString2(81708)
            ' Both guards compare against manifest thresholds. The table count of _reconcileData,
            ' and then the row count of table 12940, must exceed them before any row is read.
            If App.DataSetCounter.Count(App.DataSetAccessor.GetTables(_reconcileData)) > App.ManifestKeyHolder.GetInt(155040) Then
                If App.RowCounter.Count(App.RowCollectionProvider.GetRows(App.TableLookup.GetTable(App.DataSetAccessor.GetTables(_reconcileData), App.ManifestDataHolder.GetString2(12940)))) > App.ManifestKeyHolder.GetInt(155044) Then
                    ' Only rows matching a filter built from manifest string 230533 and the text
                    ' of _selectedRow are added.
                    For Each rowReconcillation As DataRow In App.RowSelector2.Select(App.TableLookup.GetTable(App.DataSetAccessor.GetTables(_reconcileData), App.ManifestDataHolder.GetString2(12940)), If(App.FilterBuilder.BuildFilter(App.ManifestDataHolder.GetString2(230533), App.IndexFormatter.ToText(_selectedRow)), ""))
                        ' The display text joins ShareType, column 230546 of the row, a separator
                        ' string, column 230567 and a suffix string. Add returns the index of the
                        ' new item.
                        Dim typeIndex As Integer = cmb_Type.Items.Add(App.StringJoiner.Concat(App.StringJoiner.Concat(App.FilterBuilder3.BuildFilter(ShareType, App.KeyConverter.ToKey(App.RowFieldReader.GetColumnValue(rowReconcillation, App.ManifestDataHolder.GetString2(230546))), App.ManifestDataHolder.GetString2(6934)), App.RowFieldReader.GetColumnValue(rowReconcillation, App.ManifestDataHolder.GetString2(230567))), App.ManifestDataHolder.GetString2(230592)))
                        ' ItemData receives column 96981, unwrapped, in step with the Add above.
                        ' RefreshReconciliation joins this value into its row filters and,
                        ' converted to Double, into the offering filter.
                        cmb_Type.ItemData.Add(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(rowReconcillation, App.ManifestDataHolder.GetString2(96981))))
                        OK1 = OK1 + App.ManifestKeyHolder.GetInt(155052)
                    Next
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Reloads every figure for the type chosen in cmb_Type. An empty selection, or the 223249
    ''' text, only changes the group boxes' enabled state. Otherwise the redeemed and rights boxes
    ''' get their colours and enabled state, and the opening, closing and offering figures are
    ''' fetched. Totals and differences are then recomputed in their own Try blocks, so a failure
    ''' there is only logged.
    ''' </summary>
    Private Sub RefreshReconciliation(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmb_Type.SelectedIndexChanged
        ' Or, unlike OrElse, evaluates both tests. The type counts as empty when CountChecker
        ' returns one manifest value or the comparison with manifest string 223249 returns
        ' another.
        If App.CountChecker.Check(App.StringConverter2.AsString(App.ComboSelection.GetText(cmb_Type))) = App.ManifestKeyHolder.GetInt(155060) Or App.StringComparer.CompareString(App.ComboSelection.GetText(cmb_Type), App.ManifestDataHolder.GetString2(223249), App.ManifestKeyHolder.GetInt(155064) <> 0) = App.ManifestKeyHolder.GetInt(155068) Then
            ' In this branch only the three group boxes change; the text boxes keep their
            ' contents, and the sum and difference steps after the If still run on them.
            App.EnabledStateSetter.SetEnabled(GroupBox1, App.ManifestKeyHolder.GetInt(155072) <> 0)
            App.EnabledStateSetter.SetEnabled(GroupBox2, App.ManifestKeyHolder.GetInt(155076) <> 0)
            App.EnabledStateSetter.SetEnabled(GroupBox3, App.ManifestKeyHolder.GetInt(155080) <> 0)
        Else
            ' Everything up to the offering fields shares one Try. A failure anywhere logs, calls
            ' Recover, shows the message and ends the refresh; boxes already written keep their
            ' new values and the rest keep their old ones.
            Try
                ' The normalized type text is tested first for manifest string 230601, then for
                ' 230614. The first match gives the redeemed boxes BlankColorProvider's default
                ' and the rights boxes ColorProvider's colour; the second does the reverse. Each
                ' branch sets the four boxes' enabled flags from its own manifest keys. Text
                ' containing neither string leaves colours and enabled state as the last refresh
                ' left them.
                If App.StringMatcher.Contains(App.TextNormalizer.Normalize(App.ComboSelection.GetText(cmb_Type)), App.ManifestDataHolder.GetString2(230601)) Then
                    App.ControlBackColorSetter.Apply(txt_DecNumRedeemed, App.BlankColorProvider.GetDefault())
                    App.ControlBackColorSetter.Apply(txt_DecValRedeemed, App.BlankColorProvider.GetDefault())

                    App.ControlBackColorSetter.Apply(txt_IncNumRights, App.ColorProvider.GetColor())
                    App.ControlBackColorSetter.Apply(txt_IncValRights, App.ColorProvider.GetColor())

                    App.EnabledStateSetter.SetEnabled(txt_DecNumRedeemed, App.ManifestKeyHolder.GetInt(155084) <> 0)
                    App.EnabledStateSetter.SetEnabled(txt_DecValRedeemed, App.ManifestKeyHolder.GetInt(155088) <> 0)

                    App.EnabledStateSetter.SetEnabled(txt_IncNumRights, App.ManifestKeyHolder.GetInt(155092) <> 0)
                    App.EnabledStateSetter.SetEnabled(txt_IncValRights, App.ManifestKeyHolder.GetInt(155096) <> 0)

                ElseIf App.StringMatcher.Contains(App.TextNormalizer.Normalize(App.ComboSelection.GetText(cmb_Type)), App.ManifestDataHolder.GetString2(230614)) Then

                    App.ControlBackColorSetter.Apply(txt_DecNumRedeemed, App.ColorProvider.GetColor())
                    App.ControlBackColorSetter.Apply(txt_DecValRedeemed, App.ColorProvider.GetColor())

                    App.ControlBackColorSetter.Apply(txt_IncNumRights, App.BlankColorProvider.GetDefault())
                    App.ControlBackColorSetter.Apply(txt_IncValRights, App.BlankColorProvider.GetDefault())

                    App.EnabledStateSetter.SetEnabled(txt_DecNumRedeemed, App.ManifestKeyHolder.GetInt(155100) <> 0)
                    App.EnabledStateSetter.SetEnabled(txt_DecValRedeemed, App.ManifestKeyHolder.GetInt(155104) <> 0)

                    App.EnabledStateSetter.SetEnabled(txt_IncNumRights, App.ManifestKeyHolder.GetInt(155108) <> 0)
                    App.EnabledStateSetter.SetEnabled(txt_IncValRights, App.ManifestKeyHolder.GetInt(155112) <> 0)

                End If

                ' The group boxes are enabled from manifest flags whichever branch matched, before
                ' any data is read, so a failed lookup below leaves them in this state.
                App.EnabledStateSetter.SetEnabled(GroupBox1, App.ManifestKeyHolder.GetInt(155116) <> 0)
                App.EnabledStateSetter.SetEnabled(GroupBox2, App.ManifestKeyHolder.GetInt(155120) <> 0)
                App.EnabledStateSetter.SetEnabled(GroupBox3, App.ManifestKeyHolder.GetInt(155124) <> 0)

                AddNumericValidators()
                ' Label26 shows column 230567 of one row of table 12940. The row filter joins
                ' manifest string 230623 with the ItemData entry at cmb_Type's selected index, and
                ' the indexer then picks a row by a manifest index. If that index is beyond the
                ' matching rows, the access throws and the Catch ends the refresh before any
                ' figure is loaded.
                App.LabelTextSetter.SetText(Label26, App.FilterBuilder.BuildFilter(App.KeyConverter.ToKey(App.RowFieldReader.GetColumnValue(App.RowSelector2.Select(App.TableLookup.GetTable(App.DataSetAccessor.GetTables(_reconcileData), App.ManifestDataHolder.GetString2(12940)), App.StringConverter.ToText(App.StringJoiner2.Join(App.StringJoiner2.Join(App.ManifestDataHolder.GetString2(230623), App.IndexedItemReader.GetItem(cmb_Type.ItemData, App.ComboSelectedIndexReader.GetSelectedIndex(cmb_Type))), "")))(App.ManifestKeyHolder.GetInt(155128)), App.ManifestDataHolder.GetString2(230567))), App.ManifestDataHolder.GetString2(230630)))
                ' strHeader repeats that lookup with its own manifest row index and becomes part
                ' of both the opening filter and the closing filter on objDataSet.
                Dim strHeader As String = App.KeyConverter.ToKey(App.RowFieldReader.GetColumnValue(App.RowSelector2.Select(App.TableLookup.GetTable(App.DataSetAccessor.GetTables(_reconcileData), App.ManifestDataHolder.GetString2(12940)), App.StringConverter.ToText(App.StringJoiner2.Join(App.StringJoiner2.Join(App.ManifestDataHolder.GetString2(230623), App.IndexedItemReader.GetItem(cmb_Type.ItemData, App.ComboSelectedIndexReader.GetSelectedIndex(cmb_Type))), "")))(App.ManifestKeyHolder.GetInt(155132)), App.ManifestDataHolder.GetString2(230567)))
                Dim objDataSet As DataSet = App.DataSetFactory.CreateDataSet()
                ' All four accumulators start from manifest constants, and the opening and closing
                ' loops add onto them.
                Dim NumOpening As Double = App.ManifestKeyHolder.GetConstant(155136)
                Dim ValOpening As Double = App.ManifestKeyHolder.GetConstant(155144)
                Dim NumClosing As Double = App.ManifestKeyHolder.GetConstant(155152)
                Dim ValClosing As Double = App.ManifestKeyHolder.GetConstant(155160)
                Dim whereclause As String = App.FilterBuilder2.Build(App.AppSettings.ConnectionString, App.ManifestDataHolder.GetString2(3019), App.AppSettings.UserName, App.ManifestDataHolder.GetString2(223549))
                Dim strObservation As Object = If(App.FilterBuilder.BuildFilter(App.ManifestDataHolder.GetString2(57823), whereclause), "")
                ' A third fetch, into the local objDataSet under table name 230712, runs with its
                ' own connection key; unlike the two form-level datasets, it is rebuilt every time
                ' a type is chosen.
                _remoteServer.InitialiseConn(App.AppSettings.ReportSubtitle, App.StringConverter.ToText(strObservation), App.AppPaths2.GetCustomerDb(), App.ManifestKeyHolder.GetInt(155168))
                _remoteServer.GetDataSet(App.AppSettings.ReportSubtitle, App.ManifestDataHolder.GetString2(230641), App.AppSettings.LastMessage, objDataSet, App.ManifestDataHolder.GetString2(230712))

                ' GEYear is the integer from column 230546 of a row found by joining manifest
                ' string 230741 with the selected ItemData entry. A missing row or a value that
                ' does not convert to an integer throws into the Catch.
                Dim GEYear As Integer = App.IntConverter.ToInteger(App.RowFieldReader.GetColumnValue(App.RowSelector2.Select(App.TableLookup.GetTable(App.DataSetAccessor.GetTables(objDataSet), App.ManifestDataHolder.GetString2(230712)), App.StringConverter.ToText(App.StringJoiner2.Join(App.StringJoiner2.Join(App.ManifestDataHolder.GetString2(230741), App.IndexedItemReader.GetItem(cmb_Type.ItemData, App.ComboSelectedIndexReader.GetSelectedIndex(cmb_Type))), "")))(App.ManifestKeyHolder.GetInt(155172)), App.ManifestDataHolder.GetString2(230546)))

                ' Opening figures are summed only when the year text matches manifest string
                ' 25800, the text that made OnYearSelected derive _selectedRow from
                ' DefaultDateFormat. The opening filter joins GEYear, the DefaultNumberFormat
                ' setting and strHeader; the closing filter further down puts _selectedRow's text
                ' in that slot instead.
                If App.StringComparer.CompareString(App.ComboSelection.GetText(cmb_Year), App.ManifestDataHolder.GetString2(25800), App.ManifestKeyHolder.GetInt(155176) <> 0) = 0 Then
                    For Each dr_fetch As DataRow In App.RowSelector2.Select(App.TableLookup.GetTable(App.DataSetAccessor.GetTables(objDataSet), App.ManifestDataHolder.GetString2(230712)), App.ArrayJoiner.JoinValues(New String() {App.ManifestDataHolder.GetString2(230748), App.IndexFormatter.ToText(GEYear), App.ManifestDataHolder.GetString2(230771), App.AppSettings.DefaultNumberFormat, App.ManifestDataHolder.GetString2(230794), strHeader, App.ManifestDataHolder.GetString2(12688)}))
                        ' Each matching row adds its column 230833 count and its column 230874
                        ' value. With a zero starting constant, two rows holding 100 and 250
                        ' shares leave NumOpening at 350.
                        NumOpening += App.NumberConverter.Format(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(dr_fetch, App.ManifestDataHolder.GetString2(230833)))))
                        ValOpening += App.NumberConverter.Format(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(dr_fetch, App.ManifestDataHolder.GetString2(230874)))))
                    Next

                    ' The sums are written even when no row matched; the boxes then show the
                    ' starting constants.
                    App.ControlTextWriter.SetText(txt_NumOpening, App.DoubleFormatter.Format(NumOpening))
                    App.ControlTextWriter.SetText(txt_ValOpening, App.DoubleFormatter.Format(ValOpening))
                Else
                    ' For any other year the opening boxes are emptied and their read-only state
                    ' comes from manifest flags; they may still be filled from the offering row
                    ' further down.
                    App.ControlTextWriter.SetText(txt_NumOpening, "")
                    App.ControlTextWriter.SetText(txt_ValOpening, "")
                    App.TextBoxReadOnlySetter.SetReadOnly(txt_NumOpening, App.ManifestKeyHolder.GetInt(155220) <> 0)
                    App.TextBoxReadOnlySetter.SetReadOnly(txt_ValOpening, App.ManifestKeyHolder.GetInt(155224) <> 0)
                End If

                ' Closing totals use the same filter shape as the opening loop, with
                ' _selectedRow's text in place of DefaultNumberFormat, and run for every year
                ' choice.
                For Each dr_fetch As DataRow In App.RowSelector2.Select(App.TableLookup.GetTable(App.DataSetAccessor.GetTables(objDataSet), App.ManifestDataHolder.GetString2(230712)), App.ArrayJoiner.JoinValues(New String() {App.ManifestDataHolder.GetString2(230748), App.IndexFormatter.ToText(GEYear), App.ManifestDataHolder.GetString2(230771), App.IndexFormatter.ToText(_selectedRow), App.ManifestDataHolder.GetString2(230794), strHeader, App.ManifestDataHolder.GetString2(12688)}))
                    NumClosing += App.NumberConverter.Format(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(dr_fetch, App.ManifestDataHolder.GetString2(230833)))))
                    ValClosing += App.NumberConverter.Format(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(dr_fetch, App.ManifestDataHolder.GetString2(230874)))))
                Next
                ' The closing boxes feed the difference handlers through TextChanged; the explicit
                ' recomputation after the If covers the case where their text did not change.
                App.ControlTextWriter.SetText(txt_numofcurrshare, App.DoubleFormatter.Format(NumClosing))
                App.ControlTextWriter.SetText(txt_valueofsharecurryaer, App.DoubleFormatter.Format(ValClosing))

                ' Offering figures load only when _offeringData holds more tables than a manifest
                ' threshold. Otherwise every increase, decrease and ending box keeps its previous
                ' text, and no reset happens.
                If App.DataSetCounter.Count(App.DataSetAccessor.GetTables(_offeringData)) > App.ManifestKeyHolder.GetInt(155268) Then

                    ' Offering rows for the type are matched on the selected ItemData entry,
                    ' converted to Double and formatted back to text, between manifest strings
                    ' 230915 and 12688. The same Select runs again for the loop. If the count does
                    ' not exceed the manifest threshold, ResetTextBoxes clears the movement and
                    ' ending boxes instead.
                    If App.RowSelector2.Select(App.TableLookup.GetTable(App.DataSetAccessor.GetTables(_offeringData), App.ManifestDataHolder.GetString2(223501)), App.FilterBuilder3.BuildFilter(App.ManifestDataHolder.GetString2(230915), App.DoubleFormatter.Format(App.DoubleConverter.ToDouble(App.ValueUnwrapper.GetObject(App.IndexedItemReader.GetItem(cmb_Type.ItemData, App.ComboSelectedIndexReader.GetSelectedIndex(cmb_Type))))), App.ManifestDataHolder.GetString2(12688))).Length > App.ManifestKeyHolder.GetInt(155272) Then

                        ' Every box is written once per row, so when several rows match, the last
                        ' row's figures remain.
                        For Each dr_fetch As DataRow In App.RowSelector2.Select(App.TableLookup.GetTable(App.DataSetAccessor.GetTables(_offeringData), App.ManifestDataHolder.GetString2(223501)), App.FilterBuilder3.BuildFilter(App.ManifestDataHolder.GetString2(230915), App.DoubleFormatter.Format(App.DoubleConverter.ToDouble(App.ValueUnwrapper.GetObject(App.IndexedItemReader.GetItem(cmb_Type.ItemData, App.ComboSelectedIndexReader.GetSelectedIndex(cmb_Type))))), App.ManifestDataHolder.GetString2(12688)))
                            ' Each box receives one column, cleaned by SessionState, converted to
                            ' a number and formatted. The component writes trigger the sum
                            ' handlers, and the total columns written next overwrite those
                            ' results. After the Try, the increase sums are recomputed from the
                            ' components again.
                            App.ControlTextWriter.SetText(txt_IncNumPublicOffering, App.DoubleFormatter.Format(App.NumberConverter.Format(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(dr_fetch, App.ManifestDataHolder.GetString2(230936)))))))
                            App.ControlTextWriter.SetText(txt_IncNumBonusShares, App.DoubleFormatter.Format(App.NumberConverter.Format(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(dr_fetch, App.ManifestDataHolder.GetString2(230977)))))))
                            App.ControlTextWriter.SetText(txt_IncNumRights, App.DoubleFormatter.Format(App.NumberConverter.Format(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(dr_fetch, App.ManifestDataHolder.GetString2(231012)))))))
                            App.ControlTextWriter.SetText(txt_IncNumPlacement, App.DoubleFormatter.Format(App.NumberConverter.Format(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(dr_fetch, App.ManifestDataHolder.GetString2(231037)))))))
                            App.ControlTextWriter.SetText(txt_IncNumAllotment, App.DoubleFormatter.Format(App.NumberConverter.Format(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(dr_fetch, App.ManifestDataHolder.GetString2(231068)))))))
                            App.ControlTextWriter.SetText(txt_IncNumCash, App.DoubleFormatter.Format(App.NumberConverter.Format(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(dr_fetch, App.ManifestDataHolder.GetString2(231231)))))))
                            App.ControlTextWriter.SetText(txt_IncNumAmalgamation, App.DoubleFormatter.Format(App.NumberConverter.Format(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(dr_fetch, App.ManifestDataHolder.GetString2(231252)))))))
                            App.ControlTextWriter.SetText(txt_IncNumOtherShares, App.DoubleFormatter.Format(App.NumberConverter.Format(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(dr_fetch, App.ManifestDataHolder.GetString2(231289)))))))
                            App.ControlTextWriter.SetText(txt_IncNumSecurities, App.DoubleFormatter.Format(App.NumberConverter.Format(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(dr_fetch, App.ManifestDataHolder.GetString2(231324)))))))
                            App.ControlTextWriter.SetText(txt_IncNumTotal, App.DoubleFormatter.Format(App.NumberConverter.Format(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(dr_fetch, App.ManifestDataHolder.GetString2(231357)))))))

                            App.ControlTextWriter.SetText(txt_IncValPublicOffering, App.DoubleFormatter.Format(App.NumberConverter.Format(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(dr_fetch, App.ManifestDataHolder.GetString2(231380)))))))
                            App.ControlTextWriter.SetText(txt_IncValBonusShares, App.DoubleFormatter.Format(App.NumberConverter.Format(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(dr_fetch, App.ManifestDataHolder.GetString2(231421)))))))
                            App.ControlTextWriter.SetText(txt_IncValRights, App.DoubleFormatter.Format(App.NumberConverter.Format(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(dr_fetch, App.ManifestDataHolder.GetString2(231456)))))))
                            App.ControlTextWriter.SetText(txt_IncValPlacement, App.DoubleFormatter.Format(App.NumberConverter.Format(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(dr_fetch, App.ManifestDataHolder.GetString2(231481)))))))
                            App.ControlTextWriter.SetText(txt_IncValAllotment, App.DoubleFormatter.Format(App.NumberConverter.Format(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(dr_fetch, App.ManifestDataHolder.GetString2(231512)))))))
                            App.ControlTextWriter.SetText(txt_IncValCash, App.DoubleFormatter.Format(App.NumberConverter.Format(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(dr_fetch, App.ManifestDataHolder.GetString2(231617)))))))
                            App.ControlTextWriter.SetText(txt_IncValAmalgamation, App.DoubleFormatter.Format(App.NumberConverter.Format(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(dr_fetch, App.ManifestDataHolder.GetString2(231638)))))))
                            App.ControlTextWriter.SetText(txt_IncValOtherShares, App.DoubleFormatter.Format(App.NumberConverter.Format(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(dr_fetch, App.ManifestDataHolder.GetString2(231675)))))))
                            App.ControlTextWriter.SetText(txt_IncValSecurities, App.DoubleFormatter.Format(App.NumberConverter.Format(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(dr_fetch, App.ManifestDataHolder.GetString2(231710)))))))
                            App.ControlTextWriter.SetText(txt_IncValTotal, App.DoubleFormatter.Format(App.NumberConverter.Format(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(dr_fetch, App.ManifestDataHolder.GetString2(231743)))))))

                            ' The decrease components fire SumDecreaseShares and
                            ' SumDecreaseValues, but the total columns written just after them
                            ' replace those results. Nothing after the Try recomputes the decrease
                            ' totals, so the loaded values stay until a decrease component
                            ' changes.
                            App.ControlTextWriter.SetText(txt_DecNumRedeemed, App.DoubleFormatter.Format(App.NumberConverter.Format(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(dr_fetch, App.ManifestDataHolder.GetString2(231766)))))))
                            App.ControlTextWriter.SetText(txt_DecNumBoughtBack, App.DoubleFormatter.Format(App.NumberConverter.Format(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(dr_fetch, App.ManifestDataHolder.GetString2(231795)))))))
                            App.ControlTextWriter.SetText(txt_DecNumOtherShares, App.DoubleFormatter.Format(App.NumberConverter.Format(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(dr_fetch, App.ManifestDataHolder.GetString2(231828)))))))
                            App.ControlTextWriter.SetText(txt_DecNumTotal, App.DoubleFormatter.Format(App.NumberConverter.Format(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(dr_fetch, App.ManifestDataHolder.GetString2(231863)))))))

                            App.ControlTextWriter.SetText(txt_DecValRedeemed, App.DoubleFormatter.Format(App.NumberConverter.Format(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(dr_fetch, App.ManifestDataHolder.GetString2(231886)))))))
                            App.ControlTextWriter.SetText(txt_DecValBoughtBack, App.DoubleFormatter.Format(App.NumberConverter.Format(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(dr_fetch, App.ManifestDataHolder.GetString2(231915)))))))
                            App.ControlTextWriter.SetText(txt_DecValOtherShares, App.DoubleFormatter.Format(App.NumberConverter.Format(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(dr_fetch, App.ManifestDataHolder.GetString2(231948)))))))
                            App.ControlTextWriter.SetText(txt_DecValTotal, App.DoubleFormatter.Format(App.NumberConverter.Format(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(dr_fetch, App.ManifestDataHolder.GetString2(231983)))))))
                            ' For a year other than manifest string 25800, the opening boxes come
                            ' from this row's columns 232006 and 232027; for that year they keep
                            ' the sums from the objDataSet loop.
                            If App.StringComparer.CompareString(App.ComboSelection.GetText(cmb_Year), App.ManifestDataHolder.GetString2(25800), App.ManifestKeyHolder.GetInt(155280) <> 0) <> 0 Then
                                App.ControlTextWriter.SetText(txt_NumOpening, App.DoubleFormatter.Format(App.NumberConverter.Format(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(dr_fetch, App.ManifestDataHolder.GetString2(232006)))))))
                                App.ControlTextWriter.SetText(txt_ValOpening, App.DoubleFormatter.Format(App.NumberConverter.Format(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(dr_fetch, App.ManifestDataHolder.GetString2(232027)))))))
                            End If

                            ' Writing the opening and total boxes has already fired
                            ' CalculateEndingShares and CalculateEndingValue, and these stored
                            ' ending columns are written last. They can still be replaced after
                            ' the Try: if the components sum to 480 against a stored increase
                            ' total of 500, the total becomes 480 and the ending is recalculated
                            ' from it.
                            App.ControlTextWriter.SetText(txt_NumEnding, App.DoubleFormatter.Format(App.NumberConverter.Format(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(dr_fetch, App.ManifestDataHolder.GetString2(232048)))))))
                            App.ControlTextWriter.SetText(txt_ValEnding, App.DoubleFormatter.Format(App.NumberConverter.Format(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(dr_fetch, App.ManifestDataHolder.GetString2(232067)))))))

                        Next
                    Else
                        ResetTextBoxes()
                    End If
                End If
            Catch ex As Exception
                ' The handler logs, calls Recover and shows ex.Message, then exits, so after a
                ' failure in the load the sum and difference steps below are skipped.
                App.ErrorLogger.LogException(ex)
                App.ErrorHandler.Recover()
                Dim ErrorResult As DialogResult = App.MessageDisplayer.ShowMessage(ex.Message)
                Exit Sub
            End Try
        End If
        ' The sum handlers are called directly, and neither reads sender or e. Totals are
        ' therefore recomputed from the component boxes even when no TextChanged fired; components
        ' reading 100, 50 and 25 give a total of 175.
        Try
            SumIncreaseShares(Nothing, Nothing)
            SumIncreaseValues(Nothing, Nothing)
        Catch ex As Exception
            ' A failure here is only logged and followed by Recover; no message is shown, and the
            ' difference step still runs.
            App.ErrorLogger.LogException(ex)
            App.ErrorHandler.Recover()
        End Try
        Try
            ' Same subtraction as CalculateShareDifference and CalculateValueDifference, done
            ' explicitly so the differences match the final closing and ending boxes even when
            ' their text did not change. Closing 1200 and ending 1150 give 50.
            App.ControlTextWriter.SetText(txt_diffnumshare, App.DoubleFormatter.Format(App.NumberConverter.Format(App.TextBoxReader.ReadText(txt_numofcurrshare)) - App.NumberConverter.Format(App.TextBoxReader.ReadText(txt_NumEnding))))
            App.ControlTextWriter.SetText(txt_diffofvalue, App.DoubleFormatter.Format(App.NumberConverter.Format(App.TextBoxReader.ReadText(txt_valueofsharecurryaer)) - App.NumberConverter.Format(App.TextBoxReader.ReadText(txt_ValEnding))))
        Catch ex As Exception
            App.ErrorLogger.LogException(ex)
            App.ErrorHandler.Recover()
        End Try
    End Sub

    ''' <summary>
    ''' Ending shares are opening plus the increase total minus the decrease total, recomputed
    ''' whenever any of the three boxes changes: 1000 + 200 − 50 gives 1150. The write to
    ''' txt_NumEnding in turn raises CalculateShareDifference.
    ''' </summary>
    Private Sub CalculateEndingShares(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_NumOpening.TextChanged, txt_IncNumTotal.TextChanged, txt_DecNumTotal.TextChanged
        App.ControlTextWriter.SetText(txt_NumEnding, App.DoubleFormatter.Format(App.NumberConverter.Format(App.TextBoxReader.ReadText(txt_NumOpening)) + App.NumberConverter.Format(App.TextBoxReader.ReadText(txt_IncNumTotal)) - App.NumberConverter.Format(App.TextBoxReader.ReadText(txt_DecNumTotal))))
    End Sub

    ''' <summary>
    ''' Adds the nine increase share components into txt_IncNumTotal, which then raises
    ''' CalculateEndingShares through TextChanged. txt_IncNumTotal is not in the Handles list, so a
    ''' value written straight into it stands only until a component changes or
    ''' RefreshReconciliation recomputes it.
    ''' </summary>
    Private Sub SumIncreaseShares(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_IncNumPublicOffering.TextChanged, txt_IncNumBonusShares.TextChanged, txt_IncNumRights.TextChanged, txt_IncNumPlacement.TextChanged, txt_IncNumAllotment.TextChanged, txt_IncNumCash.TextChanged, txt_IncNumAmalgamation.TextChanged, txt_IncNumOtherShares.TextChanged, txt_IncNumSecurities.TextChanged
        App.ControlTextWriter.SetText(txt_IncNumTotal, App.DoubleFormatter.Format(
                                    App.NumberConverter.Format(App.TextBoxReader.ReadText(txt_IncNumPublicOffering)) +
                                    App.NumberConverter.Format(App.TextBoxReader.ReadText(txt_IncNumBonusShares)) +
                                    App.NumberConverter.Format(App.TextBoxReader.ReadText(txt_IncNumRights)) +
                                    App.NumberConverter.Format(App.TextBoxReader.ReadText(txt_IncNumPlacement)) +
                                    App.NumberConverter.Format(App.TextBoxReader.ReadText(txt_IncNumAllotment)) +
                                    App.NumberConverter.Format(App.TextBoxReader.ReadText(txt_IncNumCash)) +
                                    App.NumberConverter.Format(App.TextBoxReader.ReadText(txt_IncNumAmalgamation)) +
                                    App.NumberConverter.Format(App.TextBoxReader.ReadText(txt_IncNumOtherShares)) +
                                    App.NumberConverter.Format(App.TextBoxReader.ReadText(txt_IncNumSecurities))))
    End Sub

    ''' <summary>
    ''' Sums the three decrease share components into txt_DecNumTotal, which feeds
    ''' CalculateEndingShares: 30 redeemed, 20 bought back and 0 other give 50.
    ''' </summary>
    Private Sub SumDecreaseShares(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_DecNumRedeemed.TextChanged, txt_DecNumBoughtBack.TextChanged, txt_DecNumOtherShares.TextChanged
        App.ControlTextWriter.SetText(txt_DecNumTotal, App.DoubleFormatter.Format(App.NumberConverter.Format(App.TextBoxReader.ReadText(txt_DecNumRedeemed)) +
                                    App.NumberConverter.Format(App.TextBoxReader.ReadText(txt_DecNumBoughtBack)) +
                                    App.NumberConverter.Format(App.TextBoxReader.ReadText(txt_DecNumOtherShares))))
    End Sub

    ''' <summary>
    ''' Value counterpart of CalculateEndingShares: opening value plus increase total minus decrease
    ''' total, written to txt_ValEnding, which drives CalculateValueDifference.
    ''' </summary>
    Private Sub CalculateEndingValue(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_ValOpening.TextChanged, txt_IncValTotal.TextChanged, txt_DecValTotal.TextChanged
        App.ControlTextWriter.SetText(txt_ValEnding, App.DoubleFormatter.Format(App.NumberConverter.Format(App.TextBoxReader.ReadText(txt_ValOpening)) + App.NumberConverter.Format(App.TextBoxReader.ReadText(txt_IncValTotal)) - App.NumberConverter.Format(App.TextBoxReader.ReadText(txt_DecValTotal))))
    End Sub

    ''' <summary>
    ''' Value counterpart of SumIncreaseShares over the nine increase value boxes;
    ''' RefreshReconciliation also calls it directly after loading.
    ''' </summary>
    Private Sub SumIncreaseValues(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_IncValPublicOffering.TextChanged, txt_IncValBonusShares.TextChanged, txt_IncValRights.TextChanged, txt_IncValPlacement.TextChanged, txt_IncValAllotment.TextChanged, txt_IncValCash.TextChanged, txt_IncValAmalgamation.TextChanged, txt_IncValOtherShares.TextChanged, txt_IncValSecurities.TextChanged
        App.ControlTextWriter.SetText(txt_IncValTotal, App.DoubleFormatter.Format(App.NumberConverter.Format(App.TextBoxReader.ReadText(txt_IncValPublicOffering)) +
                                    App.NumberConverter.Format(App.TextBoxReader.ReadText(txt_IncValBonusShares)) +
                                    App.NumberConverter.Format(App.TextBoxReader.ReadText(txt_IncValRights)) +
                                    App.NumberConverter.Format(App.TextBoxReader.ReadText(txt_IncValPlacement)) +
                                    App.NumberConverter.Format(App.TextBoxReader.ReadText(txt_IncValAllotment)) +
                                    App.NumberConverter.Format(App.TextBoxReader.ReadText(txt_IncValCash)) +
                                    App.NumberConverter.Format(App.TextBoxReader.ReadText(txt_IncValAmalgamation)) +
                                    App.NumberConverter.Format(App.TextBoxReader.ReadText(txt_IncValOtherShares)) +
                                    App.NumberConverter.Format(App.TextBoxReader.ReadText(txt_IncValSecurities))))
    End Sub

    ''' <summary>
    ''' Sums the three decrease value boxes into txt_DecValTotal. Unlike the increase sums, it is
    ''' never called directly and runs only through TextChanged.
    ''' </summary>
    Private Sub SumDecreaseValues(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_DecValRedeemed.TextChanged, txt_DecValBoughtBack.TextChanged, txt_DecValOtherShares.TextChanged
        App.ControlTextWriter.SetText(txt_DecValTotal, App.DoubleFormatter.Format(App.NumberConverter.Format(App.TextBoxReader.ReadText(txt_DecValRedeemed)) +
                                    App.NumberConverter.Format(App.TextBoxReader.ReadText(txt_DecValBoughtBack)) +
                                    App.NumberConverter.Format(App.TextBoxReader.ReadText(txt_DecValOtherShares))))
    End Sub

    Private Sub CloseForm(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Close.Click
        App.FormCloser.CloseForm(Me)
    End Sub

    ''' <summary>
    ''' The difference is closing shares minus ending shares, so a positive result means the closing
    ''' figure exceeds the computed ending: 1200 − 1150 gives 50. It re-runs when either side
    ''' changes.
    ''' </summary>
    Private Sub CalculateShareDifference(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_numofcurrshare.TextChanged, txt_NumEnding.TextChanged
        App.ControlTextWriter.SetText(txt_diffnumshare, App.DoubleFormatter.Format(App.NumberConverter.Format(App.TextBoxReader.ReadText(txt_numofcurrshare)) - App.NumberConverter.Format(App.TextBoxReader.ReadText(txt_NumEnding))))
    End Sub

    ''' <summary>
    ''' Same difference for values: txt_valueofsharecurryaer minus txt_ValEnding.
    ''' </summary>
    Private Sub CalculateValueDifference(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_valueofsharecurryaer.TextChanged, txt_ValEnding.TextChanged
        App.ControlTextWriter.SetText(txt_diffofvalue, App.DoubleFormatter.Format(App.NumberConverter.Format(App.TextBoxReader.ReadText(txt_valueofsharecurryaer)) - App.NumberConverter.Format(App.TextBoxReader.ReadText(txt_ValEnding))))
    End Sub

    ''' <summary>
    ''' Returns the form to its starting state: clears the movement and ending boxes, sets the group
    ''' boxes from manifest flags, puts the 223249 text into cmb_Year, then refetches both datasets.
    ''' If that selection raises SelectedIndexChanged, OnYearSelected empties cmb_Type and exits
    ''' before reading _reconcileData. The opening, closing and difference boxes are not cleared
    ''' here.
    ''' </summary>
    Private Sub InitialiseForm(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_ClearAll.Click
        ResetTextBoxes()
        App.EnabledStateSetter.SetEnabled(GroupBox1, App.ManifestKeyHolder.GetInt(155288) <> 0)
        App.EnabledStateSetter.SetEnabled(GroupBox2, App.ManifestKeyHolder.GetInt(155292) <> 0)
        App.EnabledStateSetter.SetEnabled(GroupBox3, App.ManifestKeyHolder.GetInt(155296) <> 0)
        App.ComboTextAssigner.SelectText(cmb_Year, App.ManifestDataHolder.GetString2(223249))
        LoadReconciliationData()
        LoadPreviousData()
    End Sub

End Class
