Imports System.ComponentModel
Imports DevExpress.XtraSpreadsheet
Imports WeifenLuo.WinFormsUI.Docking
Imports DevExpress.XtraSpreadsheet.Commands
Imports System.Runtime.InteropServices
Partial Public Class frm_cstmTagging
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Pushes the pending tagging changes to the remote server in two passes. First, each row
    ''' queued in _workTable becomes a pair of text commands. Then each row of dt_SaveData becomes
    ''' one parameterized command. Rows reach _workTable through SyncNodeTags. After both passes the
    ''' two tables are emptied and the reference tables are reloaded, so SyncNodeTags then sees the
    ''' saved state. An exception stops the save at that point, shows its message, and leaves both
    ''' tables uncleared.
    ''' </summary>
    Private Sub SaveTaggingData()
        Try
            Dim cmd_Post As OleDbCommand
            ' cmd_Post gets its parameters and text only in the second pass. The first pass builds
            ' its command text directly as strings.
            cmd_Post = App.CommandFactory.Create()
            ' The connection is initialised once, before either pass, and each later
            ' ExecuteNonQueryNew call names the same ReportSubtitle key.
            _remoteServer.InitialiseConn(App.AppSettings.ReportSubtitle, App.FilterBuilder.BuildFilter(App.AppSettings.ReportFileName, App.AppSettings.InputFile), App.AppPaths2.GetServerName(), App.ManifestKeyHolder.GetInt(261604))
            ' The first pass runs only when the row count is above a configured threshold.
            If App.RowCounter.Count(App.RowCollectionProvider.GetRows(_workTable)) > App.ManifestKeyHolder.GetInt(261608) Then
                For Each Drw As DataRow In App.RowCollectionProvider.GetRows(_workTable)
                    ' Two fields decide which pair of commands a row produces. When the first
                    ' field is non-empty, the commands use the second field as their key if it is
                    ' non-empty, or a third field if not, and the first field's value is joined
                    ' onto the command text. When the first field is empty, the key is chosen the
                    ' same way, but the command text is only the joined fragments. Blankness is
                    ' tested after Clean and string conversion, with the compare mode taken from a
                    ' configured flag.
                    If App.StringComparer.CompareString(App.StringConverter2.AsString(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(Drw, App.ManifestDataHolder.GetString2(45848))))), "", App.ManifestKeyHolder.GetInt(261612) <> 0) <> 0 Then
                        If App.StringComparer.CompareString(App.StringConverter2.AsString(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(Drw, App.ManifestDataHolder.GetString2(218258))))), "", App.ManifestKeyHolder.GetInt(261616) <> 0) <> 0 Then
                            ' The command text is built from fixed fragments, the row's key value
                            ' and the item data of the selected cmb_Name entry, and StringJoiner2
                            ' then adds the first field's value. The message box appears unless
                            ' the returned count is above a configured value or comparing
                            ' LastMessage with an empty string gives a configured result. A failed
                            ' command only shows a message, and the loop goes on to the next
                            ' command and row.
                            If Not (App.IntConverter.ToInteger(_remoteServer.ExecuteNonQueryNew(App.AppSettings.ReportSubtitle, App.StringConverter.ToText(App.StringJoiner2.Join(App.ArrayJoiner.JoinValues(New String() {App.ManifestDataHolder.GetString2(362198), App.SessionState.ToText(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(Drw, App.ManifestDataHolder.GetString2(218258)))), App.ManifestDataHolder.GetString2(387351), App.KeyConverter.ToKey(App.IndexedItemReader.GetItem(cmb_Name.ItemData1, App.ComboSelectedIndexReader.GetSelectedIndex(cmb_Name))), App.ManifestDataHolder.GetString2(37681)}), App.RowFieldReader.GetColumnValue(Drw, App.ManifestDataHolder.GetString2(45848)))), App.AppSettings.LastMessage, Nothing)) > App.ManifestKeyHolder.GetInt(261644) Or App.StringComparer.CompareString(App.StringConverter2.AsString(App.AppSettings.LastMessage), "", App.ManifestKeyHolder.GetInt(261648) <> 0) = App.ManifestKeyHolder.GetInt(261652)) Then
                                App.MessageBoxHelper.Show(App.AppSettings.LastMessage, CType(App.ManifestKeyHolder.GetInt(261656), MsgBoxStyle), Nothing)
                            End If
                            ' This is the second command for the same row, with the same key and
                            ' combo value. It differs from the one above only in its leading and
                            ' trailing fragments, and both are sent, in this order.
                            If Not (App.IntConverter.ToInteger(_remoteServer.ExecuteNonQueryNew(App.AppSettings.ReportSubtitle, App.StringConverter.ToText(App.StringJoiner2.Join(App.ArrayJoiner.JoinValues(New String() {App.ManifestDataHolder.GetString2(362293), App.SessionState.ToText(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(Drw, App.ManifestDataHolder.GetString2(218258)))), App.ManifestDataHolder.GetString2(387351), App.KeyConverter.ToKey(App.IndexedItemReader.GetItem(cmb_Name.ItemData1, App.ComboSelectedIndexReader.GetSelectedIndex(cmb_Name))), App.ManifestDataHolder.GetString2(392842)}), App.RowFieldReader.GetColumnValue(Drw, App.ManifestDataHolder.GetString2(45848)))), App.AppSettings.LastMessage, Nothing)) > App.ManifestKeyHolder.GetInt(261684) Or App.StringComparer.CompareString(App.StringConverter2.AsString(App.AppSettings.LastMessage), "", App.ManifestKeyHolder.GetInt(261688) <> 0) = App.ManifestKeyHolder.GetInt(261692)) Then
                                App.MessageBoxHelper.Show(App.AppSettings.LastMessage, CType(App.ManifestKeyHolder.GetInt(261696), MsgBoxStyle), Nothing)
                            End If
                        Else
                            ' This follows the same pattern as the pair above, but the key comes
                            ' from the third field because the second field is blank.
                            If Not (App.IntConverter.ToInteger(_remoteServer.ExecuteNonQueryNew(App.AppSettings.ReportSubtitle, App.StringConverter.ToText(App.StringJoiner2.Join(App.ArrayJoiner.JoinValues(New String() {App.ManifestDataHolder.GetString2(362404), App.SessionState.ToText(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(Drw, App.ManifestDataHolder.GetString2(135666)))), App.ManifestDataHolder.GetString2(387351), App.KeyConverter.ToKey(App.IndexedItemReader.GetItem(cmb_Name.ItemData1, App.ComboSelectedIndexReader.GetSelectedIndex(cmb_Name))), App.ManifestDataHolder.GetString2(392842)}), App.RowFieldReader.GetColumnValue(Drw, App.ManifestDataHolder.GetString2(45848)))), App.AppSettings.LastMessage, Nothing)) > App.ManifestKeyHolder.GetInt(261724) Or App.StringComparer.CompareString(App.StringConverter2.AsString(App.AppSettings.LastMessage), "", App.ManifestKeyHolder.GetInt(261728) <> 0) = App.ManifestKeyHolder.GetInt(261732)) Then
                                App.MessageBoxHelper.Show(App.AppSettings.LastMessage, CType(App.ManifestKeyHolder.GetInt(261736), MsgBoxStyle), Nothing)
                            End If
                            If Not (App.IntConverter.ToInteger(_remoteServer.ExecuteNonQueryNew(App.AppSettings.ReportSubtitle, App.StringConverter.ToText(App.StringJoiner2.Join(App.ArrayJoiner.JoinValues(New String() {App.ManifestDataHolder.GetString2(362485), App.SessionState.ToText(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(Drw, App.ManifestDataHolder.GetString2(135666)))), App.ManifestDataHolder.GetString2(387351), App.KeyConverter.ToKey(App.IndexedItemReader.GetItem(cmb_Name.ItemData1, App.ComboSelectedIndexReader.GetSelectedIndex(cmb_Name))), App.ManifestDataHolder.GetString2(392842)}), App.RowFieldReader.GetColumnValue(Drw, App.ManifestDataHolder.GetString2(45848)))), App.AppSettings.LastMessage, Nothing)) > App.ManifestKeyHolder.GetInt(261764) Or App.StringComparer.CompareString(App.StringConverter2.AsString(App.AppSettings.LastMessage), "", App.ManifestKeyHolder.GetInt(261768) <> 0) = App.ManifestKeyHolder.GetInt(261772)) Then
                                App.MessageBoxHelper.Show(App.AppSettings.LastMessage, CType(App.ManifestKeyHolder.GetInt(261776), MsgBoxStyle), Nothing)
                            End If
                        End If
                    ElseIf App.StringComparer.CompareString(App.StringConverter2.AsString(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(Drw, App.ManifestDataHolder.GetString2(218258))))), "", App.ManifestKeyHolder.GetInt(261780) <> 0) <> 0 Then
                        ' Here the first field is blank and the second is present, so the
                        ' fragments are joined without the first field's value and with a
                        ' different trailing fragment.
                        If Not (App.IntConverter.ToInteger(_remoteServer.ExecuteNonQueryNew(App.AppSettings.ReportSubtitle, App.ArrayJoiner.JoinValues(New String() {App.ManifestDataHolder.GetString2(362198), App.SessionState.ToText(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(Drw, App.ManifestDataHolder.GetString2(218258)))), App.ManifestDataHolder.GetString2(387351), App.KeyConverter.ToKey(App.IndexedItemReader.GetItem(cmb_Name.ItemData1, App.ComboSelectedIndexReader.GetSelectedIndex(cmb_Name))), App.ManifestDataHolder.GetString2(12688)}), App.AppSettings.LastMessage, Nothing)) > App.ManifestKeyHolder.GetInt(261808) Or App.StringComparer.CompareString(App.StringConverter2.AsString(App.AppSettings.LastMessage), "", App.ManifestKeyHolder.GetInt(261812) <> 0) = App.ManifestKeyHolder.GetInt(261816)) Then
                            App.MessageBoxHelper.Show(App.AppSettings.LastMessage, CType(App.ManifestKeyHolder.GetInt(261820), MsgBoxStyle), Nothing)
                        End If
                        If Not (App.IntConverter.ToInteger(_remoteServer.ExecuteNonQueryNew(App.AppSettings.ReportSubtitle, App.ArrayJoiner.JoinValues(New String() {App.ManifestDataHolder.GetString2(362293), App.SessionState.ToText(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(Drw, App.ManifestDataHolder.GetString2(218258)))), App.ManifestDataHolder.GetString2(387351), App.KeyConverter.ToKey(App.IndexedItemReader.GetItem(cmb_Name.ItemData1, App.ComboSelectedIndexReader.GetSelectedIndex(cmb_Name))), App.ManifestDataHolder.GetString2(12688)}), App.AppSettings.LastMessage, Nothing)) > App.ManifestKeyHolder.GetInt(261848) Or App.StringComparer.CompareString(App.StringConverter2.AsString(App.AppSettings.LastMessage), "", App.ManifestKeyHolder.GetInt(261852) <> 0) = App.ManifestKeyHolder.GetInt(261856)) Then
                            App.MessageBoxHelper.Show(App.AppSettings.LastMessage, CType(App.ManifestKeyHolder.GetInt(261860), MsgBoxStyle), Nothing)
                        End If
                    Else
                        ' Both the first and second fields are blank here, so the key again comes
                        ' from the third field.
                        If Not (App.IntConverter.ToInteger(_remoteServer.ExecuteNonQueryNew(App.AppSettings.ReportSubtitle, App.ArrayJoiner.JoinValues(New String() {App.ManifestDataHolder.GetString2(362404), App.SessionState.ToText(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(Drw, App.ManifestDataHolder.GetString2(135666)))), App.ManifestDataHolder.GetString2(387351), App.KeyConverter.ToKey(App.IndexedItemReader.GetItem(cmb_Name.ItemData1, App.ComboSelectedIndexReader.GetSelectedIndex(cmb_Name))), App.ManifestDataHolder.GetString2(12688)}), App.AppSettings.LastMessage, Nothing)) > App.ManifestKeyHolder.GetInt(261888) Or App.StringComparer.CompareString(App.StringConverter2.AsString(App.AppSettings.LastMessage), "", App.ManifestKeyHolder.GetInt(261892) <> 0) = App.ManifestKeyHolder.GetInt(261896)) Then
                            App.MessageBoxHelper.Show(App.AppSettings.LastMessage, CType(App.ManifestKeyHolder.GetInt(261900), MsgBoxStyle), Nothing)
                        End If
                        If Not (App.IntConverter.ToInteger(_remoteServer.ExecuteNonQueryNew(App.AppSettings.ReportSubtitle, App.ArrayJoiner.JoinValues(New String() {App.ManifestDataHolder.GetString2(362485), App.SessionState.ToText(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(Drw, App.ManifestDataHolder.GetString2(135666)))), App.ManifestDataHolder.GetString2(387351), App.KeyConverter.ToKey(App.IndexedItemReader.GetItem(cmb_Name.ItemData1, App.ComboSelectedIndexReader.GetSelectedIndex(cmb_Name))), App.ManifestDataHolder.GetString2(12688)}), App.AppSettings.LastMessage, Nothing)) > App.ManifestKeyHolder.GetInt(261928) Or App.StringComparer.CompareString(App.StringConverter2.AsString(App.AppSettings.LastMessage), "", App.ManifestKeyHolder.GetInt(261932) <> 0) = App.ManifestKeyHolder.GetInt(261936)) Then
                            App.MessageBoxHelper.Show(App.AppSettings.LastMessage, CType(App.ManifestKeyHolder.GetInt(261940), MsgBoxStyle), Nothing)
                        End If
                    End If

                Next
            End If

            ' The second pass likewise runs only when dt_SaveData has more rows than a configured
            ' threshold.
            If App.RowCounter.Count(App.RowCollectionProvider.GetRows(dt_SaveData)) > App.ManifestKeyHolder.GetInt(261944) Then
                Dim chgM, chgTxnElang, chgTxnJlang, chgTyp, chgTxnVal, chgTaxo As OleDbParameter
                ' The six parameters are added once and reused for every row; only their values
                ' and the command text change inside the loop. Their names, types and sizes come
                ' from configured values. The second parameter is added with an empty string as
                ' its initial value instead of an explicit type and size.
                chgM = App.TypedParameterAdder.AddParameter(App.CommandAccessor.GetParameters(cmd_Post), App.ManifestDataHolder.GetString2(329971), CType(App.ManifestKeyHolder.GetInt(261948), OleDbType), App.ManifestKeyHolder.GetInt(261952))
                chgTxnElang = App.ParameterValueAdder.AddWithValue(App.CommandAccessor.GetParameters(cmd_Post), App.ManifestDataHolder.GetString2(37901), "")
                chgTxnJlang = App.TypedParameterAdder.AddParameter(App.CommandAccessor.GetParameters(cmd_Post), App.ManifestDataHolder.GetString2(330705), CType(App.ManifestKeyHolder.GetInt(261956), OleDbType), App.ManifestKeyHolder.GetInt(261960))
                chgTyp = App.TypedParameterAdder.AddParameter(App.CommandAccessor.GetParameters(cmd_Post), App.ManifestDataHolder.GetString2(28440), CType(App.ManifestKeyHolder.GetInt(261964), OleDbType), App.ManifestKeyHolder.GetInt(261968))
                chgTxnVal = App.TypedParameterAdder.AddParameter(App.CommandAccessor.GetParameters(cmd_Post), App.ManifestDataHolder.GetString2(131109), CType(App.ManifestKeyHolder.GetInt(261972), OleDbType), App.ManifestKeyHolder.GetInt(261976))
                chgTaxo = App.TypedParameterAdder.AddParameter(App.CommandAccessor.GetParameters(cmd_Post), App.ManifestDataHolder.GetString2(37937), CType(App.ManifestKeyHolder.GetInt(261980), OleDbType), App.ManifestKeyHolder.GetInt(261984))

                For Each Drw As DataRow In App.RowCollectionProvider.GetRows(dt_SaveData)
                    ' Each parameter is looked up again by name rather than through the
                    ' chgM..chgTaxo variables, so each name used here must match the name used
                    ' when it was added. The first three values and the fourth, the selected
                    ' cmb_Name item data, go through ToKey. The fifth and sixth are converted to
                    ' Double.
                    App.ParameterSetter.SetValue(App.CommandParameterReader.GetParameter(App.CommandAccessor.GetParameters(cmd_Post), App.ManifestDataHolder.GetString2(329971)), App.KeyConverter.ToKey(App.RowFieldReader.GetColumnValue(Drw, App.ManifestDataHolder.GetString2(218258))))
                    App.ParameterSetter.SetValue(App.CommandParameterReader.GetParameter(App.CommandAccessor.GetParameters(cmd_Post), App.ManifestDataHolder.GetString2(37901)), App.KeyConverter.ToKey(App.RowFieldReader.GetColumnValue(Drw, App.ManifestDataHolder.GetString2(135666))))
                    App.ParameterSetter.SetValue(App.CommandParameterReader.GetParameter(App.CommandAccessor.GetParameters(cmd_Post), App.ManifestDataHolder.GetString2(330705)), App.KeyConverter.ToKey(App.RowFieldReader.GetColumnValue(Drw, App.ManifestDataHolder.GetString2(219197))))
                    App.ParameterSetter.SetValue(App.CommandParameterReader.GetParameter(App.CommandAccessor.GetParameters(cmd_Post), App.ManifestDataHolder.GetString2(28440)), App.KeyConverter.ToKey(App.IndexedItemReader.GetItem(cmb_Name.ItemData1, App.ComboSelectedIndexReader.GetSelectedIndex(cmb_Name))))
                    App.ParameterSetter.SetValue(App.CommandParameterReader.GetParameter(App.CommandAccessor.GetParameters(cmd_Post), App.ManifestDataHolder.GetString2(131109)), App.DoubleConverter.ToDouble(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(Drw, App.ManifestDataHolder.GetString2(21383)))))
                    App.ParameterSetter.SetValue(App.CommandParameterReader.GetParameter(App.CommandAccessor.GetParameters(cmd_Post), App.ManifestDataHolder.GetString2(37937)), App.DoubleConverter.ToDouble(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(Drw, App.ManifestDataHolder.GetString2(45848)))))
                    ' The command text is reset on every iteration to the same configured
                    ' statement.
                    App.CommandTextSetter.SetCommandText(cmd_Post, App.ManifestDataHolder.GetString2(392869))
                    ' Unlike the first pass, the command is sent both as its text and as bytes
                    ' produced from cmd_Post by SessionState.ToBytes, so the parameter values set
                    ' above travel with it. Failure handling matches the first pass: LastMessage
                    ' is shown and the loop goes on.
                    If Not (App.IntConverter.ToInteger(_remoteServer.ExecuteNonQueryNew(App.AppSettings.ReportSubtitle, App.CommandTextReader.GetCommandText(cmd_Post), App.AppSettings.LastMessage, App.SessionState.ToBytes(cmd_Post))) > App.ManifestKeyHolder.GetInt(261988) Or App.StringComparer.CompareString(App.StringConverter2.AsString(App.AppSettings.LastMessage), "", App.ManifestKeyHolder.GetInt(261992) <> 0) = App.ManifestKeyHolder.GetInt(261996)) Then
                        App.MessageBoxHelper.Show(App.AppSettings.LastMessage, CType(App.ManifestKeyHolder.GetInt(262000), MsgBoxStyle), Nothing)
                    End If
                Next
            End If

            ' The queues are emptied only after both passes finish without an exception, so a
            ' failed save leaves the rows for another attempt.
            App.DataTableClearer.Clear(App.RowCollectionProvider.GetRows(_workTable))
            App.DataTableClearer.Clear(App.RowCollectionProvider.GetRows(dt_SaveData))
            ' This reloads the tables that SyncNodeTags queries, so they match what was just
            ' written.
            LoadReferenceTables()
            ClearState()
        Catch ex As Exception
            ' Any exception in either pass or in the reload ends the save here with a critical
            ' message.
            App.MessageBoxHelper.Show(ex.Message, MsgBoxStyle.Critical, Nothing)
        End Try
        ' This runs whether or not the save succeeded.
        App.AppSettings.ShowHeaders = App.ManifestKeyHolder.GetInt(262004) <> 0
    End Sub
    ''' <summary>
    ''' Fills one spreadsheet cell with the highlight color. The three parsing helpers below split
    ''' the address string ipt_csref into a worksheet index and two cell coordinates. If the address
    ''' contains a configured marker and ipt_itmidx passes a check against a configured constant,
    ''' the cell is filled only when its content matches ipt_itmidx; otherwise it is filled
    ''' unconditionally. Any exception, such as from a malformed address or a missing sheet, is
    ''' swallowed and nothing is filled.
    ''' </summary>
    Private Sub ClearCellRange(ByVal ipt_csref As String, Optional ByVal ipt_itmidx As Double = -0.99999)
        Try
            ' The local names do not follow the helpers. The GetColumnIndex result selects the
            ' worksheet, and the GetRowCount and GetRowIndex results are passed to GetCell as its
            ' first and second coordinates.
            Dim int_Row As Integer = GetColumnIndex(ipt_csref)
            Dim int_Col As Integer = GetRowCount(ipt_csref)
            Dim int_Sht As Integer = GetRowIndex(ipt_csref)
            If App.StringMatcher.Contains(ipt_csref, App.ManifestDataHolder.GetString2(363779)) And (If(ipt_itmidx = App.ManifestKeyHolder.GetConstant(262008), 1, 0) = App.ManifestKeyHolder.GetInt(262016)) Then
                ' A match is accepted in four ways: ipt_itmidx equals the cell's value or its
                ' negation, or it equals the cell's display text, converted to a number after
                ' three configured replacements, or that number's negation. The value is read from
                ' the sheet looked up by int_Row formatted as text, whereas the fill below goes to
                ' the sheet at position int_Row in the workbook.
                If ipt_itmidx = App.NumberConverter.Format(App.SessionState.Clean(App.CellContentReader.GetValue(App.RowColumnCellReader.GetCell(App.SheetCellsAccessor.GetCells(App.NamedSheetCellsReader.GetCells(App.WorksheetLookup.GetItem(App.SpreadsheetPartReader.GetSheets(Spreadsheet), App.IndexFormatter.ToText(int_Row)))), int_Col, int_Sht)))) Or ipt_itmidx = -App.NumberConverter.Format(App.SessionState.Clean(App.CellContentReader.GetValue(App.RowColumnCellReader.GetCell(App.SheetCellsAccessor.GetCells(App.NamedSheetCellsReader.GetCells(App.WorksheetLookup.GetItem(App.SpreadsheetPartReader.GetSheets(Spreadsheet), App.IndexFormatter.ToText(int_Row)))), int_Col, int_Sht)))) Or ipt_itmidx = App.NumberConverter.Format(App.StringReplacer.Replace(App.StringReplacer.Replace(App.StringReplacer.Replace(App.SessionState.Clean(App.CellDisplayTextReader.GetText(App.RowColumnCellReader.GetCell(App.SheetCellsAccessor.GetCells(App.NamedSheetCellsReader.GetCells(App.WorksheetLookup.GetItem(App.SpreadsheetPartReader.GetSheets(Spreadsheet), App.IndexFormatter.ToText(int_Row)))), int_Col, int_Sht))), App.ManifestDataHolder.GetString2(4555), ""), App.ManifestDataHolder.GetString2(43345), ""), App.ManifestDataHolder.GetString2(80682), App.ManifestDataHolder.GetString2(6934))) Or ipt_itmidx = -App.NumberConverter.Format(App.StringReplacer.Replace(App.StringReplacer.Replace(App.StringReplacer.Replace(App.SessionState.Clean(App.CellDisplayTextReader.GetText(App.RowColumnCellReader.GetCell(App.SheetCellsAccessor.GetCells(App.NamedSheetCellsReader.GetCells(App.WorksheetLookup.GetItem(App.SpreadsheetPartReader.GetSheets(Spreadsheet), App.IndexFormatter.ToText(int_Row)))), int_Col, int_Sht))), App.ManifestDataHolder.GetString2(4555), ""), App.ManifestDataHolder.GetString2(43345), ""), App.ManifestDataHolder.GetString2(80682), App.ManifestDataHolder.GetString2(6934))) Then
                    App.CellFillSetter.SetColor(App.RowColumnCellReader.GetCell(App.SheetCellsAccessor.GetCells(App.IndexedSheetReader.GetItem(App.WorkbookSheetsAccessor.GetWorksheets(App.SpreadsheetDocumentGetter.GetDocument(Spreadsheet)), int_Row)), int_Col, int_Sht), App.HighlightColorProvider.GetColor())
                End If
            Else
                ' This unconditional fill runs when the address lacks the marker or ipt_itmidx
                ' fails the constant check.
                App.CellFillSetter.SetColor(App.RowColumnCellReader.GetCell(App.SheetCellsAccessor.GetCells(App.IndexedSheetReader.GetItem(App.WorkbookSheetsAccessor.GetWorksheets(App.SpreadsheetDocumentGetter.GetDocument(Spreadsheet)), int_Row)), int_Col, int_Sht), App.HighlightColorProvider.GetColor())
            End If
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Reads the part of the address that lies between two markers, converts it to a number, rounds
    ''' it and subtracts a configured constant. A missing marker or non-numeric text raises an
    ''' exception inside the Try, and the function then returns its default of 0.
    ''' </summary>
    Private Function GetRowIndex(ByVal ipt_csref As String) As Integer
        Try
            GetRowIndex = CInt(App.IntegerConverter.Round(App.NumberConverter.Format(App.SubstringExtractor.Slice(ipt_csref, App.IndexFinder.IndexOf(ipt_csref, App.ManifestDataHolder.GetString2(4555)) + App.ManifestKeyHolder.GetInt(262020), App.CharIndexFinder.Find(ipt_csref, App.ManifestDataHolder.GetString2(285665)) - (App.IndexFinder.IndexOf(ipt_csref, App.ManifestDataHolder.GetString2(4555)) + App.ManifestKeyHolder.GetInt(262024)))) - App.ManifestKeyHolder.GetConstant(262028)))
        Catch ex As Exception
        End Try
    End Function
    ''' <summary>
    ''' Reads everything after a marker, converts it to a number, rounds it and subtracts a
    ''' configured constant. On any failure int_rowval stays 0, so the caller carries on with 0
    ''' instead of stopping.
    ''' </summary>
    Private Function GetColumnIndex(ByVal ipt_csref As String) As Integer
        Dim int_rowval As Integer
        Try
            int_rowval = CInt(App.IntegerConverter.Round(App.NumberConverter.Format(App.StringSlicer.Substring(ipt_csref, App.CharIndexFinder.Find(ipt_csref, App.ManifestDataHolder.GetString2(285665)) + App.ManifestKeyHolder.GetInt(262036))) - App.ManifestKeyHolder.GetConstant(262040)))
        Catch ex As Exception
        End Try
        Return int_rowval
    End Function
    ''' <summary>
    ''' Slices the address starting just after a configured marker, passing the position of the
    ''' marker GetRowIndex starts from as the second argument. The slice is then converted, rounded
    ''' and reduced by a configured constant, and any failure gives 0.
    ''' </summary>
    Private Function GetRowCount(ByVal ipt_csref As String) As Integer
        Dim int_colval As Integer
        Try
            int_colval = CInt(App.IntegerConverter.Round(App.NumberConverter.Format(App.SubstringExtractor.Slice(ipt_csref, App.IndexFinder.IndexOf(ipt_csref, App.ManifestDataHolder.GetString2(59025)) + App.ManifestKeyHolder.GetInt(262048), App.IndexFinder.IndexOf(ipt_csref, App.ManifestDataHolder.GetString2(4555)))) - App.ManifestKeyHolder.GetConstant(262052)))
        Catch ex As Exception
        End Try
        Return int_colval
    End Function
    ''' <summary>
    ''' Parses the address the same way as ClearCellRange and fills the addressed cell with the
    ''' color from ColorFactory3, with no content check. Errors are swallowed.
    ''' </summary>
    Private Sub WriteCellText(ByVal ipt_csref As String)
        Try
            Dim int_Row As Integer = GetColumnIndex(ipt_csref)
            Dim int_Col As Integer = GetRowCount(ipt_csref)
            Dim int_Sht As Integer = GetRowIndex(ipt_csref)
            App.CellFillSetter.SetColor(App.RowColumnCellReader.GetCell(App.SheetCellsAccessor.GetCells(App.IndexedSheetReader.GetItem(App.WorkbookSheetsAccessor.GetWorksheets(App.SpreadsheetDocumentGetter.GetDocument(Spreadsheet)), int_Row)), int_Col, int_Sht), App.ColorFactory3.GetColor())
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Undoes the tagging of one taxonomy node. It acts only when the node's key cell has rows in
    ''' either of the two reference tables that LoadReferenceTables loads; the first table is also
    ''' filtered by the selected cmb_Name item. It then recolors the tagged cells, queues two rows
    ''' in _workTable for SaveTaggingData and drops the node's pending rows from dt_SaveData. It
    ''' also blanks two of the node's cells and refreshes the related taxonomy rows. Nothing is sent
    ''' to the server here.
    ''' </summary>
    Private Sub SyncNodeTags(ByVal ipt_row As AdvancedDataGridView.TreeGridNode)
        If (App.RowSelector2.Select(App.TableLookup.GetTable(App.DataSetAccessor.GetTables(ModelDataSet), App.ManifestDataHolder.GetString2(12130)), App.ArrayJoiner.JoinValues(New String() {App.ManifestDataHolder.GetString2(12716), App.SessionState.ToStr(App.ValueUnwrapper.GetObject(App.LateIndexReader.InvokeGet(App.NodeAccessor.GetCells(ipt_row), New Object() {App.ManifestKeyHolder.GetInt(262080)}, Nothing))), App.ManifestDataHolder.GetString2(387351), App.KeyConverter.ToKey(App.IndexedItemReader.GetItem(cmb_Name.ItemData1, App.ComboSelectedIndexReader.GetSelectedIndex(cmb_Name))), App.ManifestDataHolder.GetString2(12688)})).Length > App.ManifestKeyHolder.GetInt(262096)) Or (App.RowSelector2.Select(App.TableLookup.GetTable(App.DataSetAccessor.GetTables(ModelDataSet), App.ManifestDataHolder.GetString2(19827)), App.FilterBuilder3.BuildFilter(App.ManifestDataHolder.GetString2(12716), App.SessionState.ToStr(App.ValueUnwrapper.GetObject(App.LateIndexReader.InvokeGet(App.NodeAccessor.GetCells(ipt_row), New Object() {App.ManifestKeyHolder.GetInt(262108)}, Nothing))), App.ManifestDataHolder.GetString2(12688))).Length > App.ManifestKeyHolder.GetInt(262112)) Then
            ' Only the first table's rows are walked, even when the match above came from the
            ' second table alone.
            For Each Drw As DataRow In App.RowSelector2.Select(App.TableLookup.GetTable(App.DataSetAccessor.GetTables(ModelDataSet), App.ManifestDataHolder.GetString2(12130)), App.ArrayJoiner.JoinValues(New String() {App.ManifestDataHolder.GetString2(12716), App.SessionState.ToStr(App.ValueUnwrapper.GetObject(App.LateIndexReader.InvokeGet(App.NodeAccessor.GetCells(ipt_row), New Object() {App.ManifestKeyHolder.GetInt(262136)}, Nothing))), App.ManifestDataHolder.GetString2(387351), App.KeyConverter.ToKey(App.IndexedItemReader.GetItem(cmb_Name.ItemData1, App.ComboSelectedIndexReader.GetSelectedIndex(cmb_Name))), App.ManifestDataHolder.GetString2(12688)}))
                ' A row with a blank address field is skipped, and any other value is passed to
                ' WriteCellText as a cell address.
                If App.StringComparer.CompareString(App.StringConverter2.AsString(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(Drw, App.ManifestDataHolder.GetString2(219197))))), "", App.ManifestKeyHolder.GetInt(262156) <> 0) <> 0 Then
                    WriteCellText(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(Drw, App.ManifestDataHolder.GetString2(219197)))))
                End If
            Next
            ' The array length and slot positions come from configured values, and slots not
            ' assigned below stay Nothing. The two queued rows carry the same node key and differ
            ' only in the format value assigned last: DefaultDateFormat here and
            ' DefaultNumberFormat in the next row.
            Dim oldValues(App.ManifestKeyHolder.GetInt(262164) - 1) As Object
            oldValues(App.ManifestKeyHolder.GetInt(262168)) = ""
            oldValues(App.ManifestKeyHolder.GetInt(262172)) = App.LateIndexReader.InvokeGet(App.NodeAccessor.GetCells(ipt_row), New Object() {App.ManifestKeyHolder.GetInt(262184)}, Nothing)
            oldValues(App.ManifestKeyHolder.GetInt(262188)) = ""
            oldValues(App.ManifestKeyHolder.GetInt(262192)) = ""
            oldValues(App.ManifestKeyHolder.GetInt(262196)) = App.AppSettings.DefaultDateFormat
            App.RowAdder.AddRow(App.RowCollectionProvider.GetRows(_workTable), oldValues)
            Dim newValues(App.ManifestKeyHolder.GetInt(262200) - 1) As Object
            newValues(App.ManifestKeyHolder.GetInt(262204)) = ""
            newValues(App.ManifestKeyHolder.GetInt(262208)) = App.LateIndexReader.InvokeGet(App.NodeAccessor.GetCells(ipt_row), New Object() {App.ManifestKeyHolder.GetInt(262220)}, Nothing)
            newValues(App.ManifestKeyHolder.GetInt(262224)) = ""
            newValues(App.ManifestKeyHolder.GetInt(262228)) = ""
            newValues(App.ManifestKeyHolder.GetInt(262232)) = App.AppSettings.DefaultNumberFormat
            App.RowAdder.AddRow(App.RowCollectionProvider.GetRows(_workTable), newValues)
            ' Deletes each dt_SaveData row whose key matches this node, so that node's pending
            ' save is not sent.
            For Each Drw As DataRow In App.RowSelector2.Select(dt_SaveData, App.FilterBuilder3.BuildFilter(App.ManifestDataHolder.GetString2(12716), App.SessionState.ToStr(App.ValueUnwrapper.GetObject(App.LateIndexReader.InvokeGet(App.NodeAccessor.GetCells(ipt_row), New Object() {App.ManifestKeyHolder.GetInt(262244)}, Nothing))), App.ManifestDataHolder.GetString2(12688)))
                App.RowDeleter.Delete(Drw)
            Next
            ' AcceptChanges turns the deletions into removals, so the rows are gone before
            ' SaveTaggingData counts and iterates dt_SaveData.
            App.TableChangesAccepter.AcceptChanges(dt_SaveData)

            ' Blanks two configured cells of the node itself.
            App.CellWriter.SetValue(App.CellCollectionAccessor.GetCell(ipt_row.Cells, App.ManifestKeyHolder.GetInt(262256)), "")
            App.CellWriter.SetValue(App.CellCollectionAccessor.GetCell(ipt_row.Cells, App.ManifestKeyHolder.GetInt(262260)), "")

            ' The marker is checked on tgv_Taxonomy.CurrentNode, not on ipt_row, and totals are
            ' recomputed on the current node's parent.
            If App.StringMatcher.Contains(App.TextNormalizer.Normalize(App.KeyConverter.ToKey(App.LateIndexReader.InvokeGet(App.NodeAccessor.GetCells(tgv_Taxonomy.CurrentNode), New Object() {App.ManifestKeyHolder.GetInt(262272)}, Nothing))), App.ManifestDataHolder.GetString2(158472)) Then
                UpdateNodeTotals(tgv_Taxonomy.CurrentNode.Parent)
                ' The cell of ipt_row passed to RefreshTaxonomyRow depends on whether
                ' LookupTaxonomyField returns a non-empty result for another of its cells. Both
                ' cell indexes are configured values.
                If App.StringComparer.CompareString(App.StringConverter2.AsString(LookupTaxonomyField(App.StringConverter.ToText(App.LateIndexReader.InvokeGet(App.NodeAccessor.GetCells(ipt_row), New Object() {App.ManifestKeyHolder.GetInt(262284)}, Nothing)))), "", App.ManifestKeyHolder.GetInt(262288) <> 0) <> 0 Then
                    RefreshTaxonomyRow(App.ValueTextConverter.AsText(App.LateIndexReader.InvokeGet(App.NodeAccessor.GetCells(ipt_row), New Object() {App.ManifestKeyHolder.GetInt(262300)}, Nothing)))
                Else
                    RefreshTaxonomyRow(App.ValueTextConverter.AsText(App.LateIndexReader.InvokeGet(App.NodeAccessor.GetCells(ipt_row), New Object() {App.ManifestKeyHolder.GetInt(262312)}, Nothing)))
                End If
            Else
                ' This makes the same choice as above when the marker is absent, without
                ' recomputing the parent's totals.
                If App.StringComparer.CompareString(App.StringConverter2.AsString(LookupTaxonomyField(App.StringConverter.ToText(App.LateIndexReader.InvokeGet(App.NodeAccessor.GetCells(ipt_row), New Object() {App.ManifestKeyHolder.GetInt(262324)}, Nothing)))), "", App.ManifestKeyHolder.GetInt(262328) <> 0) <> 0 Then
                    RefreshTaxonomyRow(App.ValueTextConverter.AsText(App.LateIndexReader.InvokeGet(App.NodeAccessor.GetCells(ipt_row), New Object() {App.ManifestKeyHolder.GetInt(262340)}, Nothing)))
                Else
                    RefreshTaxonomyRow(App.ValueTextConverter.AsText(App.LateIndexReader.InvokeGet(App.NodeAccessor.GetCells(ipt_row), New Object() {App.ManifestKeyHolder.GetInt(262352)}, Nothing)))
                End If
            End If
            ' This is called last, after the node's cells have been blanked and the taxonomy rows
            ' refreshed.
            HandleNodeChanged(ipt_row)
        End If
    End Sub
    Private Sub ClearState()
    End Sub
    ''' <summary>
    ''' Fetches two tables from the remote server and puts each into ModelDataSet under a configured
    ''' name, replacing any table already there with that name. SyncNodeTags filters both tables,
    ''' and SaveTaggingData calls this after writing so they reflect the save.
    ''' </summary>
    Private Sub LoadReferenceTables(Optional ByRef ipt_conn As OleDbConnection = Nothing)
        Dim dt_Mtx As DataTable
        dt_Mtx = _remoteServer.GetDataTableNew1(App.AppSettings.ReportSubtitle, App.ManifestDataHolder.GetString2(11584), App.AppSettings.LastMessage)
        App.DataTableNameSetter.SetName(dt_Mtx, App.ManifestDataHolder.GetString2(12130))
        ' An existing table with the same name is removed first, so the later add does not meet a
        ' duplicate name in the DataSet's table collection. TableCleaner runs after the removal
        ' and again after the add.
        If App.TableExistenceChecker.Check(App.DataSetAccessor.GetTables(ModelDataSet), App.ManifestDataHolder.GetString2(12130)) Then
            App.DataTableRemover.Remove(App.DataSetAccessor.GetTables(ModelDataSet), App.ManifestDataHolder.GetString2(12130))
            App.TableCleaner.Apply(ModelDataSet)
        End If
        App.TableAdder.Add(App.DataSetAccessor.GetTables(ModelDataSet), dt_Mtx)
        App.TableCleaner.Apply(ModelDataSet)
        Dim dt_ConMst As DataTable
        ' The second table goes through the same replace-then-add sequence.
        dt_ConMst = _remoteServer.GetDataTableNew1(App.AppSettings.ReportSubtitle, App.ManifestDataHolder.GetString2(218339), App.AppSettings.LastMessage)
        App.DataTableNameSetter.SetName(dt_ConMst, App.ManifestDataHolder.GetString2(19827))
        If App.TableExistenceChecker.Check(App.DataSetAccessor.GetTables(ModelDataSet), App.ManifestDataHolder.GetString2(19827)) Then
            App.DataTableRemover.Remove(App.DataSetAccessor.GetTables(ModelDataSet), App.ManifestDataHolder.GetString2(19827))
            App.TableCleaner.Apply(ModelDataSet)
        End If
        App.TableAdder.Add(App.DataSetAccessor.GetTables(ModelDataSet), dt_ConMst)
        App.TableCleaner.Apply(ModelDataSet)
    End Sub

End Class
