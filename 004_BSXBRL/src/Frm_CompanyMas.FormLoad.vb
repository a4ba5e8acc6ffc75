' Sets up the company master form on load and cleans it up on close. OnFormLoad seeds the combo
' boxes and lookup lists, shows or hides six group boxes depending on a version comparison, and
' then either sets the toolbar flag or loads the company's details. It starts BackgroundWorker1
' last. LoadConnectionData opens a connection through _remoteServer, fills a new DataSet into
' AppSettings.CacheData, and copies two column values into AppSettings. NextAvailableCode calls
' itself until two existence checks both fail, keeping its running answer in the field _intValue2.
Imports System.ComponentModel
Imports System.Data.OleDb
Imports System.Drawing.Text
Imports System.IO
Imports Microsoft.Win32
Imports App

Partial Public Class Frm_CompanyMas
    Inherits System.Windows.Forms.Form

    Private Sub HandleWorkerCompleted(sender As Object, e As EventArgs) Handles btn_close.Click
        ' Closing goes through FormCloser, so the FormClosing handler below then runs Dispose on
        ' this form.
        FormCloser.CloseForm(Me)
    End Sub

    Private Sub OnFormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
        ' Dispose runs on every close path, so nothing after closing may use the form's controls.
        Me.Dispose(EnumLookup.GetInt(95316) <> 0)
    End Sub

    Private Sub LoadConnectionData()
        Try
            ' The company name, as text, sits between two fixed fragments; the result is joined to
            ' the connection string on the next call.
            Dim qrystring As String = FilterBuilder3.BuildFilter(ManifestDataHolder.GetString2(90135), IndexFormatter.ToText(AppSettings.CompanyName2), ManifestDataHolder.GetString2(45517))
            ' A new DataSet replaces the cached one before the fill, so rows from an earlier load
            ' are not mixed in.
            AppSettings.CacheData = DataSetFactory.Create()
            _remoteServer.InitialiseConn(AppSettings.Connection, FilterBuilder.BuildFilter(AppSettings.ConnectionString, qrystring), AppPaths2.GetServerPath(), EnumLookup.GetInt(95320))
            _remoteServer.GetDataSet(AppSettings.Connection, ManifestDataHolder.GetString2(108475), AppSettings.ConnectionStatus, AppSettings.CacheData, ManifestDataHolder.GetString2(99437))
            ' The two values are read only when the row count is above the threshold; otherwise
            ' ImageUrl and IconName keep their earlier values.
            If RowCounter.CountRows(RowCollectionProvider.GetRows(TableAccess.GetTable(DataSetAccessor.GetTables(AppSettings.CacheData), EnumLookup.GetInt(95324)))) > EnumLookup.GetInt(95328) Then
                AppSettings.ImageUrl = KeyConverter.ToKey(RowFieldReader.GetColumnValue(DataRowAccessor.GetRow(RowCollectionProvider.GetRows(TableAccess.GetTable(DataSetAccessor.GetTables(AppSettings.CacheData), EnumLookup.GetInt(95332))), EnumLookup.GetInt(95336)), ManifestDataHolder.GetString2(108536)))
                AppSettings.IconName = KeyConverter.ToKey(RowFieldReader.GetColumnValue(DataRowAccessor.GetRow(RowCollectionProvider.GetRows(TableAccess.GetTable(DataSetAccessor.GetTables(AppSettings.CacheData), EnumLookup.GetInt(95340))), EnumLookup.GetInt(95344)), ManifestDataHolder.GetString2(108551)))
            End If
        Catch ex As Exception
            ' Errors are shown to the user and not passed on, so the caller carries on with
            ' whatever settings were already there.
            System.Windows.Forms.MessageBox.Show(ExceptionFormatter.FormatMessage(ex))
        End Try
    End Sub

    Private Sub OnFormLoad(sender As Object, e As EventArgs) Handles MyBase.Load
        WindowStateSetter.SetWindowState(Me, EnumLookup.GetInt(95348))
        Call LoadCashFlowOptions()

        _accessDatabasePath = ManifestDataHolder.GetString2(108566)
        ComboItemReplacer.SetComboValue(ComboItemsProvider.GetItems(cmb_comptype), EnumLookup.GetInt(95352), ManifestDataHolder.GetString2(108591))
        ComboIndexSelector.SetSelectedIndex(cmb_comptype, EnumLookup.GetInt(95356))
        ComboIndexSelector.SetSelectedIndex(cmb_TypeOfBalanceSheet, EnumLookup.GetInt(95360))
        ComboIndexSelector.SetSelectedIndex(cmb_TypeOfIncomeStatement, EnumLookup.GetInt(95364))
        ComboIndexSelector.SetSelectedIndex(cmb_NatureOfReport, EnumLookup.GetInt(95368))
        LoadCountries()
        Call LoadLookupData()
        ' Both sides go through NumberConverter.Format before the comparison, so the test uses the
        ' converted values and not string order.
        If NumberConverter.Format(AppSettings.Original) < NumberConverter.Format(ManifestDataHolder.GetString2(108612)) Then
            VisibilitySetter.SetVisible(GroupBox6, EnumLookup.GetInt(95372) <> 0)
            VisibilitySetter.SetVisible(GroupBox5, EnumLookup.GetInt(95376) <> 0)
            VisibilitySetter.SetVisible(GroupBox1, EnumLookup.GetInt(95380) <> 0)
            VisibilitySetter.SetVisible(GroupBox7, EnumLookup.GetInt(95384) <> 0)
            VisibilitySetter.SetVisible(GroupBox4, EnumLookup.GetInt(95388) <> 0)
            VisibilitySetter.SetVisible(GroupBox8, EnumLookup.GetInt(95392) <> 0)
        Else
            VisibilitySetter.SetVisible(GroupBox6, EnumLookup.GetInt(95396) <> 0)
            VisibilitySetter.SetVisible(GroupBox5, EnumLookup.GetInt(95400) <> 0)
            VisibilitySetter.SetVisible(GroupBox1, EnumLookup.GetInt(95404) <> 0)
            VisibilitySetter.SetVisible(GroupBox7, EnumLookup.GetInt(95408) <> 0)
            VisibilitySetter.SetVisible(GroupBox4, EnumLookup.GetInt(95412) <> 0)
            VisibilitySetter.SetVisible(GroupBox8, EnumLookup.GetInt(95416) <> 0)
        End If
        ' When IsDirty is set, company details and the display name are not loaded at all.
        If AppSettings.IsDirty Then
            AppSettings.ShowToolbar = EnumLookup.GetInt(95420) <> 0
        Else
            LoadCompanyDetails()
            LoadDisplayName()
        End If
        ' The worker starts only after every control and lookup above has been set.
        WorkerRunner.RunWorker(BackgroundWorker1)
    End Sub

    Private Function NextAvailableCode(ByVal code As Integer) As Integer
        Try
            ' Or, unlike OrElse, runs both existence checks even when the first one already
            ' matches.
            If _remoteServer.CheckIfExists(AppPaths2.GetServerPath(), FilterBuilder2.BuildFilter(AppPaths2.GetServerPath(), ManifestDataHolder.GetString2(108621), IndexFormatter.ToText(code), ManifestDataHolder.GetString2(45517)), AppSettings.ConnectionStatus) Or _remoteServer.CheckIfExists(AppPaths2.GetServerPath(), FilterBuilder2.BuildFilter(AppPaths2.GetServerPath(), ManifestDataHolder.GetString2(108650), IndexFormatter.ToText(code), ManifestDataHolder.GetString2(45517)), AppSettings.ConnectionStatus) Then
                _intValue2 = code + EnumLookup.GetInt(95424)
                ' Each taken code adds one level of recursion, and the deepest call writes
                ' _intValue2. For example, if c is taken and c plus the step is free, the result
                ' is c plus the step.
                Dim dt As Integer = NextAvailableCode(code + EnumLookup.GetInt(95428))
            Else
                _intValue2 = code
            End If
        Catch ex As Exception
            ' The exception is passed on, so on failure the caller never gets whatever _intValue2
            ' last held from an earlier call.
            Dim ht As String = ExceptionFormatter.FormatMessage(ex)
            Throw
        End Try
        ' The shared field is returned, not the recursive call's result.
        Return _intValue2
    End Function
End Class
