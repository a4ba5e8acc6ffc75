' Backs a form that edits one money record for each type within a chosen year entry. On load it
' pulls a type table into DtsType and a saved-record table into DtsList, both through the shared
' _RemServer. Picking an entry in cmb_Year sets AppKey and refills cmb_Type from the DtsType rows
' for that key, storing each row's id in ItemData at the same index as its text. Picking a type
' copies the matching DtsList row into the text boxes and date picker, or blanks them if there is
' no match. Saving inserts or updates depending on whether DtsList already holds that id, then
' reloads DtsList.
Imports System.Data.OleDb
Imports RemoteClass
Imports WebControlCS

Public Class frm_AppMoney

    ''' <summary>
    ''' Filters the type rows in Calculate and is sent as the last parameter by both InsertData and
    ''' UpdateData. Calculate overwrites this starting value only when the year text matches one of
    ''' its two recognised strings.
    ''' </summary>
    Dim AppKey As Integer = AppHelpers.EnumLookup.GetInt(143524)
    ''' <summary>
    ''' DtsType is filled once by GetTypes and read by Calculate and the type handler. DtsList is
    ''' refilled by UpdateList after each save and read by the save and type handlers. Both stay
    ''' Nothing until those loaders run.
    ''' </summary>
    Dim DtsList As DataSet, DtsType As DataSet
    ''' <summary>
    ''' A single RemoteServer is shared by every load and save. Each loader calls InitialiseConn on
    ''' it immediately before GetDataSet.
    ''' </summary>
    Private _RemServer As New RemoteServer

    Private Sub frm_AppMoney_FormClosing(sender As System.Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Me.Dispose(AppHelpers.EnumLookup.GetInt(143328) <> 0)
    End Sub

    ''' <summary>
    ''' Fills DtsType with the type table. It builds a connection text from the log path, the
    ''' company id and fixed pieces, initialises the remote connection with that text, then asks the
    ''' server for the table. A null connection text is turned into an empty string, so ToText
    ''' always gets a string.
    ''' </summary>
    Private Sub GetTypes()
        Dim query As String
        query = AppHelpers.FilterBuilder2.BuildFilter(AppHelpers.AppSettings.LogPath, AppHelpers.ManifestDataHolder.GetString2(3019), _
                                                      AppHelpers.AppSettings.CompanyId, AppHelpers.ManifestDataHolder.GetString2(223549))
        Dim ConnectionText As String = AppHelpers.FilterBuilder.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(57823), query)
        If ConnectionText Is Nothing Then
            ConnectionText = ""
        End If
        Dim ConnectionValue As Object = ConnectionText

        DtsType = New DataSet()
        Dim TableQuery As String = AppHelpers.ManifestDataHolder.GetString2(233762)

        _RemServer.InitialiseConn(AppHelpers.AppSettings.Connection, _
                                  AppHelpers.StringConverter.ToText(ConnectionValue), _
                                  AppHelpers.AppPaths2.GetPath(), _
                                  AppHelpers.EnumLookup.GetInt(143332))
        ' The last argument names the table inside DtsType. Calculate and
        ' cmb_Type_SelectedIndexChanged look the table up by the same looked-up string, so those
        ' three places must change together.
        _RemServer.GetDataSet(AppHelpers.AppSettings.Connection, TableQuery, _
                              AppHelpers.AppSettings.ConnectionStatus, DtsType, AppHelpers.ManifestDataHolder.GetString2(233898))
    End Sub

    ''' <summary>
    ''' Sets the starting state of both group boxes, inserts an entry into cmb_Year and selects an
    ''' index, then loads both tables. Setting SelectedIndex can raise
    ''' cmb_Year_SelectedIndexChanged, which runs Calculate before GetTypes has filled DtsType.
    ''' Calculate's Try block catches any error from that early run.
    ''' </summary>
    Private Sub frm_AppMoney_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        GroupBox1.Enabled = AppHelpers.EnumLookup.GetInt(143336) <> 0
        GroupBox2.Enabled = AppHelpers.EnumLookup.GetInt(143340) <> 0
        cmb_Year.Items.Insert(AppHelpers.EnumLookup.GetInt(143344), AppHelpers.ManifestDataHolder.GetString2(223249))
        cmb_Year.SelectedIndex = AppHelpers.EnumLookup.GetInt(143348)

        GetTypes()
        UpdateList()
    End Sub

    ''' <summary>
    ''' Loads the saved-record table into DtsList in the same way GetTypes loads the type table, but
    ''' with its own query and table name. btn_Save_Click calls it after every save so that the next
    ''' insert-or-update check sees the latest rows.
    ''' </summary>
    Private Sub UpdateList()
        Dim query As String
        query = AppHelpers.FilterBuilder2.BuildFilter(AppHelpers.AppSettings.LogPath, AppHelpers.ManifestDataHolder.GetString2(3019), _
                                                      AppHelpers.AppSettings.CompanyId, AppHelpers.ManifestDataHolder.GetString2(223549))
        Dim ConnectionText As String = AppHelpers.FilterBuilder.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(57823), query)
        If ConnectionText Is Nothing Then
            ConnectionText = ""
        End If
        Dim ConnectionValue As Object = ConnectionText

        ' A new DataSet is created on each call, so rows from the previous load are not carried
        ' over into the reloaded table.
        DtsList = New DataSet()
        Dim TableQuery As String = AppHelpers.ManifestDataHolder.GetString2(233941)

        _RemServer.InitialiseConn(AppHelpers.AppSettings.Connection, _
                                  AppHelpers.StringConverter.ToText(ConnectionValue), _
                                  AppHelpers.AppPaths2.GetPath(), _
                                  AppHelpers.EnumLookup.GetInt(143352))
        ' This table name is the one btn_Save_Click and cmb_Type_SelectedIndexChanged select from.
        _RemServer.GetDataSet(AppHelpers.AppSettings.Connection, TableQuery, _
                              AppHelpers.AppSettings.ConnectionStatus, DtsList, AppHelpers.ManifestDataHolder.GetString2(234004))
    End Sub

    ''' <summary>
    ''' Rebuilds cmb_Type for the text shown in cmb_Year. One recognised text takes AppKey from
    ''' AppSettings.Original and another from AppSettings.Current; any other text only empties the
    ''' list. The DtsType rows for that AppKey each become one display item plus one ItemData entry
    ''' at the same index, which lets later code map SelectedIndex back to a row id. Any exception
    ''' is caught and ignored, leaving the lists in whatever state they had reached.
    ''' </summary>
    Private Sub Calculate()
        Try
            ' Despite its name, QUERY is used here only as a template for each item's display
            ' text.
            Dim QUERY As String = AppHelpers.ManifestDataHolder.GetString2(81708)
            If AppHelpers.StringConverter2.AsString(cmb_Year.Text) = AppHelpers.ManifestDataHolder.GetString2(25800) Then
                AppKey = AppHelpers.CodeConverter.ToCode(AppHelpers.AppSettings.Original)
            ElseIf AppHelpers.StringConverter2.AsString(cmb_Year.Text) = AppHelpers.ManifestDataHolder.GetString2(25846) Then
                AppKey = AppHelpers.CodeConverter.ToCode(AppHelpers.AppSettings.Current)
            Else
                cmb_Type.Items.Clear()
                cmb_Type.Items.Clear()

                cmb_Type.ItemData.Clear()
                Exit Sub
            End If
            ' Items and ItemData are cleared together so that their indexes stay aligned.
            cmb_Type.Items.Clear()
            cmb_Type.ItemData.Clear()
            If DtsType.Tables.Count > AppHelpers.EnumLookup.GetInt(143368) Then
                If DtsType.Tables(AppHelpers.ManifestDataHolder.GetString2(233898)).Rows.Count > AppHelpers.EnumLookup.GetInt(143372) Then
                    Dim Rowss() As DataRow
                    ' The filter joins a fixed column expression, the text of AppKey and a closing
                    ' piece, so only rows for the current key come back.
                    Rowss = DtsType.Tables(AppHelpers.ManifestDataHolder.GetString2(233898)).Select( _
                        AppHelpers.FilterBuilder3.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(234037), _
                                                              AppHelpers.IndexFormatter.ToText(AppKey), _
                                                              AppHelpers.ManifestDataHolder.GetString2(12688)))
                    For i As Integer = AppHelpers.EnumLookup.GetInt(143376) To Rowss.Length - 1 Step AppHelpers.EnumLookup.GetInt(143384)
                        Dim TypeRow As DataRow = Rowss(i)
                        ' The display text is the template filled with the row's key column,
                        ' followed by a second column and then a fixed suffix. The type handler
                        ' shows that same column and suffix in Label14.
                        cmb_Type.Items.Add(AppHelpers.StringJoiner.Append(AppHelpers.StringJoiner.Append( _
                            AppHelpers.FilterBuilder3.BuildFilter(QUERY, _
                                AppHelpers.KeyConverter.ToKey(TypeRow(AppHelpers.ManifestDataHolder.GetString2(230546))), _
                                AppHelpers.ManifestDataHolder.GetString2(6934)), _
                            TypeRow(AppHelpers.ManifestDataHolder.GetString2(230567))), _
                            AppHelpers.ManifestDataHolder.GetString2(230592)))
                        ' This id is what the save and type handlers use to find the matching
                        ' DtsList row. It must be added straight after its Items entry to keep
                        ' both at the same position.
                        cmb_Type.ItemData.Add(TypeRow(AppHelpers.ManifestDataHolder.GetString2(96981)))
                    Next
                End If
            End If

        Catch es As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Every change of year rebuilds the type list, so the type selection and the text boxes refer
    ''' to that year's AppKey.
    ''' </summary>
    Private Sub cmb_Year_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmb_Year.SelectedIndexChanged
        Calculate()
    End Sub

    ''' <summary>
    ''' Saves a new record. The OleDbCommand is never executed here; it only holds the named
    ''' parameters, which GetParameters extracts for the remote ExecuteNonQueryNew call. A success
    ''' message appears only when the return value equals the looked-up expected value and
    ''' ConnectionStatus is empty. Otherwise ConnectionStatus is shown.
    ''' </summary>
    Private Sub InsertData()
        Dim SaveQuery As String = ""
        Dim DLYS As OleDbCommand = New OleDbCommand()
        SaveQuery = AppHelpers.ManifestDataHolder.GetString2(234052)
        DLYS.Parameters.AddWithValue(AppHelpers.ManifestDataHolder.GetString2(234822), cmb_Type.ItemData(cmb_Type.SelectedIndex))
        ' Amount and share fields pass through NumberConverter.Format. The pending-allotment,
        ' description, overdue-period and reason boxes are sent as raw text.
        DLYS.Parameters.AddWithValue(AppHelpers.ManifestDataHolder.GetString2(234839), AppHelpers.NumberConverter.Format(txt_AppMoneyPrincipal.Text))
        DLYS.Parameters.AddWithValue(AppHelpers.ManifestDataHolder.GetString2(234874), AppHelpers.NumberConverter.Format(txt_AppMoneyIntrestAccured.Text))
        DLYS.Parameters.AddWithValue(AppHelpers.ManifestDataHolder.GetString2(234919), AppHelpers.NumberConverter.Format(txt_TotalAppMoney.Text))
        DLYS.Parameters.AddWithValue(AppHelpers.ManifestDataHolder.GetString2(234946), txt_TCSharePendingAllotment.Text)
        DLYS.Parameters.AddWithValue(AppHelpers.ManifestDataHolder.GetString2(234993), AppHelpers.NumberConverter.Format(txt_SharesProposed.Text))
        ' When the date picker is unchecked, a looked-up value is sent instead of a date number.
        ' The type handler compares the stored value with its own looked-up constant to choose how
        ' to restore the picker, so the two must agree.
        If dte_BeforePeriod.Checked Then
            DLYS.Parameters.AddWithValue(AppHelpers.ManifestDataHolder.GetString2(235022), UtilHelper.DateTimeToNumber(dte_BeforePeriod.Value))
        Else
            DLYS.Parameters.AddWithValue(AppHelpers.ManifestDataHolder.GetString2(235022), AppHelpers.EnumLookup.GetInt(143388))
        End If
        DLYS.Parameters.AddWithValue(AppHelpers.ManifestDataHolder.GetString2(235047), AppHelpers.NumberConverter.Format(txt_SharePremium.Text))
        DLYS.Parameters.AddWithValue(AppHelpers.ManifestDataHolder.GetString2(145083), txt_Description.Text)
        DLYS.Parameters.AddWithValue(AppHelpers.ManifestDataHolder.GetString2(235072), txt_OverDuePeriod.Text)
        DLYS.Parameters.AddWithValue(AppHelpers.ManifestDataHolder.GetString2(235099), txt_Reason.Text)
        ' UpdateData adds the same parameters in the same order; keep both lists identical when
        ' changing either.
        DLYS.Parameters.AddWithValue(AppHelpers.ManifestDataHolder.GetString2(53881), AppKey)

        ' VB's And evaluates both sides, so ExecuteNonQueryNew runs, and can update
        ' ConnectionStatus, before that status is tested.
        If _RemServer.ExecuteNonQueryNew(AppHelpers.AppSettings.Connection, SaveQuery, AppHelpers.AppSettings.ConnectionStatus, _
                                         AppHelpers.SessionState.GetParameters(DLYS)) = AppHelpers.EnumLookup.GetInt(143392) _
           And AppHelpers.StringConverter2.AsString(AppHelpers.AppSettings.ConnectionStatus) = "" Then
            MessageBox.Show(AppHelpers.ManifestDataHolder.GetString2(123220))
        Else
            MessageBox.Show(AppHelpers.AppSettings.ConnectionStatus)
        End If
    End Sub

    ''' <summary>
    ''' Uses the same parameter set as InsertData, but its statement text places the selected type
    ''' id, converted to a double and formatted, between two fixed pieces to pick out the row to
    ''' change.
    ''' </summary>
    Private Sub UpdateData()
        Dim DLYS As OleDbCommand = New OleDbCommand()
        Dim UpdateQuery As String = AppHelpers.FilterBuilder3.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(235112), _
            AppHelpers.DoubleFormatter.ToText(AppHelpers.DoubleConverter.ToDouble(cmb_Type.ItemData(cmb_Type.SelectedIndex))), _
            AppHelpers.ManifestDataHolder.GetString2(235902))
        DLYS.Parameters.AddWithValue(AppHelpers.ManifestDataHolder.GetString2(234822), cmb_Type.ItemData(cmb_Type.SelectedIndex))
        DLYS.Parameters.AddWithValue(AppHelpers.ManifestDataHolder.GetString2(234839), AppHelpers.NumberConverter.Format(txt_AppMoneyPrincipal.Text))
        DLYS.Parameters.AddWithValue(AppHelpers.ManifestDataHolder.GetString2(234874), AppHelpers.NumberConverter.Format(txt_AppMoneyIntrestAccured.Text))
        DLYS.Parameters.AddWithValue(AppHelpers.ManifestDataHolder.GetString2(234919), AppHelpers.NumberConverter.Format(txt_TotalAppMoney.Text))
        DLYS.Parameters.AddWithValue(AppHelpers.ManifestDataHolder.GetString2(234946), txt_TCSharePendingAllotment.Text)
        DLYS.Parameters.AddWithValue(AppHelpers.ManifestDataHolder.GetString2(234993), AppHelpers.NumberConverter.Format(txt_SharesProposed.Text))
        If dte_BeforePeriod.Checked Then
            DLYS.Parameters.AddWithValue(AppHelpers.ManifestDataHolder.GetString2(235022), UtilHelper.DateTimeToNumber(dte_BeforePeriod.Value))
        Else
            DLYS.Parameters.AddWithValue(AppHelpers.ManifestDataHolder.GetString2(235022), AppHelpers.EnumLookup.GetInt(143408))
        End If
        DLYS.Parameters.AddWithValue(AppHelpers.ManifestDataHolder.GetString2(235047), AppHelpers.NumberConverter.Format(txt_SharePremium.Text))
        DLYS.Parameters.AddWithValue(AppHelpers.ManifestDataHolder.GetString2(145083), txt_Description.Text)
        DLYS.Parameters.AddWithValue(AppHelpers.ManifestDataHolder.GetString2(235072), txt_OverDuePeriod.Text)
        DLYS.Parameters.AddWithValue(AppHelpers.ManifestDataHolder.GetString2(235099), txt_Reason.Text)
        DLYS.Parameters.AddWithValue(AppHelpers.ManifestDataHolder.GetString2(53881), AppKey)

        If _RemServer.ExecuteNonQueryNew(AppHelpers.AppSettings.Connection, UpdateQuery, AppHelpers.AppSettings.ConnectionStatus, _
                                         AppHelpers.SessionState.GetParameters(DLYS)) = AppHelpers.EnumLookup.GetInt(143412) _
           And AppHelpers.StringConverter2.AsString(AppHelpers.AppSettings.ConnectionStatus) = "" Then
            MessageBox.Show(AppHelpers.ManifestDataHolder.GetString2(123220))
        Else
            MessageBox.Show(AppHelpers.AppSettings.ConnectionStatus)
        End If
    End Sub

    ''' <summary>
    ''' Chooses between insert and update by selecting the DtsList rows whose filter contains the
    ''' selected ItemData id: no rows means a new record. Either path is followed by setting
    ''' SaveFlag and reloading DtsList, so saving the same type a second time takes the update path.
    ''' Any exception from these steps is shown as a message.
    ''' </summary>
    Private Sub btn_Save_Click(sender As System.Object, e As System.EventArgs) Handles btn_Save.Click
        Try
            If DtsList.Tables(AppHelpers.ManifestDataHolder.GetString2(234004)).Select( _
                AppHelpers.StringConverter.ToText(AppHelpers.StringJoiner2.Join(AppHelpers.StringJoiner2.Join( _
                    AppHelpers.ManifestDataHolder.GetString2(223528), cmb_Type.ItemData(cmb_Type.SelectedIndex)), _
                    AppHelpers.ManifestDataHolder.GetString2(12688)))).Length = 0 Then
                InsertData()
            Else
                UpdateData()
            End If
            AppHelpers.AppSettings.SaveFlag = AppHelpers.EnumLookup.GetInt(143428) <> 0

            UpdateList()
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Recomputes the total from the principal and accrued-interest boxes, each parsed through
    ''' NumberConverter.Format, with the sum formatted by DoubleFormatter.
    ''' </summary>
    Private Sub Funtotal()
        Me.txt_TotalAppMoney.Text = AppHelpers.DoubleFormatter.ToText(AppHelpers.NumberConverter.Format(Me.txt_AppMoneyPrincipal.Text) _
                                                                      + AppHelpers.NumberConverter.Format(Me.txt_AppMoneyIntrestAccured.Text))
    End Sub

    ''' <summary>
    ''' Resets the background colour of the nine editable text boxes from ColorProvider. It runs
    ''' each time a real type is picked.
    ''' </summary>
    Sub controlback()
        txt_AppMoneyPrincipal.BackColor = AppHelpers.ColorProvider.GetColor()
        txt_AppMoneyIntrestAccured.BackColor = AppHelpers.ColorProvider.GetColor()
        txt_TotalAppMoney.BackColor = AppHelpers.ColorProvider.GetColor()
        txt_TCSharePendingAllotment.BackColor = AppHelpers.ColorProvider.GetColor()
        txt_SharesProposed.BackColor = AppHelpers.ColorProvider.GetColor()
        txt_SharePremium.BackColor = AppHelpers.ColorProvider.GetColor()
        txt_Description.BackColor = AppHelpers.ColorProvider.GetColor()
        txt_OverDuePeriod.BackColor = AppHelpers.ColorProvider.GetColor()
        txt_Reason.BackColor = AppHelpers.ColorProvider.GetColor()
    End Sub
    ''' <summary>
    ''' Blanks the same nine boxes but leaves the date picker alone. Blanking principal and interest
    ''' fires Funtotal twice; the later line that blanks the total therefore sets the final value.
    ''' </summary>
    Sub controlclear()
        txt_AppMoneyPrincipal.Text = ""
        txt_AppMoneyIntrestAccured.Text = ""
        txt_TotalAppMoney.Text = ""
        txt_TCSharePendingAllotment.Text = ""
        txt_SharesProposed.Text = ""
        txt_SharePremium.Text = ""
        txt_Description.Text = ""
        txt_OverDuePeriod.Text = ""
        txt_Reason.Text = ""
    End Sub

    ''' <summary>
    ''' Handles both the principal and the interest box, so editing either one, or loading values
    ''' into them, recomputes the total.
    ''' </summary>
    Private Sub txt_AppMoneyIntrestAccured_TextChanged(sender As Object, e As EventArgs) Handles txt_AppMoneyIntrestAccured.TextChanged, txt_AppMoneyPrincipal.TextChanged
        Funtotal()
    End Sub

    ''' <summary>
    ''' Shows the saved record for the chosen type. A placeholder or blank selection sets the group
    ''' boxes and stops there. Otherwise it sets them, resets the colours, shows the type's text
    ''' from DtsType in Label14, and copies the matching DtsList row into the form, or blanks the
    ''' form when no row matches.
    ''' </summary>
    Private Sub cmb_Type_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmb_Type.SelectedIndexChanged
        Try
            ' The first test uses the same looked-up string that the load handler inserted into
            ' cmb_Year. The second compares the selection's text length with a looked-up value.
            If cmb_Type.Text = AppHelpers.ManifestDataHolder.GetString2(223249) _
               Or AppHelpers.CountChecker.GetLength(AppHelpers.StringConverter2.AsString(cmb_Type.Text)) = AppHelpers.EnumLookup.GetInt(143440) Then
                GroupBox1.Enabled = AppHelpers.EnumLookup.GetInt(143444) <> 0
                GroupBox2.Enabled = AppHelpers.EnumLookup.GetInt(143448) <> 0
                Exit Sub
            Else
                GroupBox1.Enabled = AppHelpers.EnumLookup.GetInt(143452) <> 0
                GroupBox2.Enabled = AppHelpers.EnumLookup.GetInt(143456) <> 0
            End If
            controlback()
            ' Takes one of the DtsType rows matching the selected id and reads the same column
            ' that Calculate appended to the item text. That value is then shown with the same
            ' suffix in Label14.
            Dim FROMDATE As String = AppHelpers.KeyConverter.ToKey(DtsType.Tables(AppHelpers.ManifestDataHolder.GetString2(233898)).Select( _
                AppHelpers.StringConverter.ToText(AppHelpers.StringJoiner2.Join(AppHelpers.StringJoiner2.Join( _
                    AppHelpers.ManifestDataHolder.GetString2(230623), cmb_Type.ItemData(cmb_Type.SelectedIndex)), ""))) _
                (AppHelpers.EnumLookup.GetInt(143460))(AppHelpers.ManifestDataHolder.GetString2(230567)))

            Label14.Text = AppHelpers.FilterBuilder.BuildFilter(FROMDATE, AppHelpers.ManifestDataHolder.GetString2(230592))
            If DtsList.Tables.Count > AppHelpers.EnumLookup.GetInt(143464) Then
                ' Rows are matched on the selected ItemData id with the same filter pieces
                ' btn_Save_Click uses, so the form shows the record a save would update.
                If DtsList.Tables(AppHelpers.ManifestDataHolder.GetString2(234004)).Select( _
                    AppHelpers.StringConverter.ToText(AppHelpers.StringJoiner2.Join(AppHelpers.StringJoiner2.Join( _
                        AppHelpers.ManifestDataHolder.GetString2(223528), cmb_Type.ItemData(cmb_Type.SelectedIndex)), _
                        AppHelpers.ManifestDataHolder.GetString2(12688)))).Length > AppHelpers.EnumLookup.GetInt(143468) Then
                    Dim ROWS() As DataRow
                    ROWS = DtsList.Tables(AppHelpers.ManifestDataHolder.GetString2(234004)).Select( _
                        AppHelpers.StringConverter.ToText(AppHelpers.StringJoiner2.Join(AppHelpers.StringJoiner2.Join( _
                            AppHelpers.ManifestDataHolder.GetString2(223528), cmb_Type.ItemData(cmb_Type.SelectedIndex)), _
                            AppHelpers.ManifestDataHolder.GetString2(12688))))
                    ' Each matching row is copied in turn, so if several rows match, the values of
                    ' the last one remain.
                    For i As Integer = AppHelpers.EnumLookup.GetInt(143472) To ROWS.Length - 1 Step AppHelpers.EnumLookup.GetInt(143520)
                        Dim MoneyRow As DataRow = ROWS(i)
                        txt_AppMoneyPrincipal.Text = AppHelpers.SessionState.Clean(MoneyRow(AppHelpers.ManifestDataHolder.GetString2(234839)))
                        txt_AppMoneyIntrestAccured.Text = AppHelpers.SessionState.Clean(MoneyRow(AppHelpers.ManifestDataHolder.GetString2(234874)))
                        ' The total is set after principal and interest, whose TextChanged
                        ' handlers recompute it, so the stored total is what ends up displayed.
                        txt_TotalAppMoney.Text = AppHelpers.SessionState.Clean(MoneyRow(AppHelpers.ManifestDataHolder.GetString2(234919)))
                        txt_TCSharePendingAllotment.Text = AppHelpers.SessionState.Clean(MoneyRow(AppHelpers.ManifestDataHolder.GetString2(234946)))
                        txt_SharesProposed.Text = AppHelpers.SessionState.Clean(MoneyRow(AppHelpers.ManifestDataHolder.GetString2(234993)))
                        txt_SharePremium.Text = AppHelpers.SessionState.Clean(MoneyRow(AppHelpers.ManifestDataHolder.GetString2(235047)))
                        txt_Description.Text = AppHelpers.SessionState.Clean(MoneyRow(AppHelpers.ManifestDataHolder.GetString2(145083)))
                        txt_OverDuePeriod.Text = AppHelpers.SessionState.Clean(MoneyRow(AppHelpers.ManifestDataHolder.GetString2(235072)))
                        txt_Reason.Text = AppHelpers.SessionState.Clean(MoneyRow(AppHelpers.ManifestDataHolder.GetString2(235099)))

                        ' A stored date value equal to the looked-up constant is treated as having
                        ' no date. Otherwise the number is converted back with NumberToDateTime,
                        ' formatted, has a fixed substring replaced, and is assigned as the
                        ' picker's text. In each branch the picker's Checked state comes from a
                        ' looked-up value.
                        If AppHelpers.DoubleConverter.ToDouble(MoneyRow(AppHelpers.ManifestDataHolder.GetString2(235022))) = AppHelpers.EnumLookup.GetConstant(143476) Then
                            dte_BeforePeriod.Checked = AppHelpers.EnumLookup.GetInt(143484) <> 0
                        Else
                            Dim PeriodDate As Date = DirectCast(UtilHelper.NumberToDateTime(MoneyRow(AppHelpers.ManifestDataHolder.GetString2(235022))), Date)
                            dte_BeforePeriod.Text = AppHelpers.SessionState.Clean(AppHelpers.StringReplacer.Replace( _
                                AppHelpers.DateStringConverter.ToText(PeriodDate), _
                                AppHelpers.ManifestDataHolder.GetString2(134306), AppHelpers.ManifestDataHolder.GetString2(3022)))
                            dte_BeforePeriod.Checked = AppHelpers.EnumLookup.GetInt(143516) <> 0
                        End If
                    Next

                Else

                    ' There is no saved record for this type, so the boxes are blanked for a new
                    ' entry. The date picker keeps its previous state.
                    controlclear()

                End If
            End If
        Catch ex As Exception
            ' Any failure also blanks the boxes before showing the message, so values from the
            ' previously selected type do not stay on screen.
            controlclear()
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Blanks only the text boxes; the year and type selections and the date picker keep their
    ''' state.
    ''' </summary>
    Private Sub btn_ClearAll_Click(sender As Object, e As EventArgs) Handles btn_ClearAll.Click
        controlclear()
    End Sub

    ''' <summary>
    ''' Despite its name, this handles btn_Close.Click. Close raises FormClosing, and its handler
    ''' disposes the form.
    ''' </summary>
    Private Sub frm_AppMoney_Click(sender As Object, e As EventArgs) Handles btn_Close.Click
        Me.Close()
    End Sub
End Class
