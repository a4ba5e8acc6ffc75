Imports System.IO
Imports App

Partial Public Class Frm_DirectorMas
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' The state list is reloaded through LoadStates only when the country index matches the
    ''' looked-up value. For any other country, the items, ItemData and text are emptied, one
    ''' looked-up entry is added, and the drop-down style is switched.
    ''' </summary>
    Private Sub OnCountryChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cmb_country.SelectedIndexChanged
        If cmb_country.SelectedIndex = EnumLookup.GetInt(107636) Then
            LoadStates()
            cmb_state.DropDownStyle = CType(EnumLookup.GetInt(107640), ComboBoxStyle)
        Else
            cmb_state.ItemData.Clear()
            cmb_state.Items.Clear()
            ' With the text blanked and no entry selected, ValidateInput's blank-state check stops
            ' a save until the user picks or types a state.
            cmb_state.Text = ""
            Dim addedIndex As Integer = cmb_state.Items.Add(ManifestDataHolder.GetString2(95840))
            cmb_state.DropDownStyle = CType(EnumLookup.GetInt(107644), ComboBoxStyle)
        End If
    End Sub

    ''' <summary>
    ''' Closing here raises FormClosing, and HandleFormClosing then disposes the form.
    ''' </summary>
    Private Sub OnFormKeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles MyBase.KeyDown
        If (e.KeyCode = EnumLookup.GetInt(107648)) Then
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Ctrl plus the looked-up key asks to delete the selected row. If no row is selected, indexing
    ''' SelectedItems throws and the empty Catch discards it, so nothing is deleted.
    ''' </summary>
    Private Sub OnDetailListKeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles LstDetail.KeyDown
        Try
            If (e.Control) And (e.KeyCode = EnumLookup.GetInt(107652)) Then
                Dim Sno As Integer = EnumLookup.GetInt(107656)

                ' Val reads text that is not a number as 0 rather than throwing, so the serial is
                ' never an exception source.
                Sno = CInt(Val(LstDetail.SelectedItems(EnumLookup.GetInt(107660)).SubItems(EnumLookup.GetInt(107664)).Text))
                If MessageBox.Show(ManifestDataHolder.GetString2(96344), ManifestDataHolder.GetString2(5520), CType(EnumLookup.GetInt(107668), MessageBoxButtons), CType(EnumLookup.GetInt(107672), MessageBoxIcon)) = EnumLookup.GetInt(107676) Then
                    DeleteDirector(Sno, _connectionString)
                    ' The list is rebuilt from the table afterward, which renumbers the first
                    ' column from 1001.
                    LoadDetailList()
                End If
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' The connection string is rebuilt here from AppSettings.ConnectionString, the form's
    ''' _connectionString and a looked-up prefix. The remote connection is then initialised before
    ''' the delete runs. The delete SQL is a fixed string with SNo appended as its decimal digits,
    ''' so a serial of 1002 ends the command text with 1002.
    ''' </summary>
    Private Sub DeleteDirector(ByVal SNo As Integer, ByVal CompID As String)
        Try
            Dim DType As String = AppSettings.ConnectionString & _connectionString
            Dim MasType As String = ManifestDataHolder.GetString2(57823) & DType
            Dim Str As Object
            Str = MasType
            _remoteServer.InitialiseConn(AppSettings.Connection, CStr(Str), Application.StartupPath, EnumLookup.GetInt(107680))          'INIT PARAMETERS

            Dim objCmd As New OleDbCommand()
            objCmd.CommandText = ManifestDataHolder.GetString2(96413) & CStr(SNo)

            ' Both operands of Or are evaluated. Success is reported when the affected count
            ' passes the looked-up threshold or when the status text is empty. Otherwise the
            ' status text itself is shown.
            If CInt(_remoteServer.ExecuteNonQueryNew(AppSettings.Connection, objCmd.CommandText, AppSettings.ConnectionStatus, Nothing)) > EnumLookup.GetInt(107684) Or _
                StringConverter2.AsString(AppSettings.ConnectionStatus) = "" Then
                Dim doneResult As DialogResult = MessageBox.Show(ManifestDataHolder.GetString2(96522), ManifestDataHolder.GetString2(5520), CType(EnumLookup.GetInt(107696), MessageBoxButtons))
            Else
                Dim errorResult As DialogResult = MessageBox.Show(AppSettings.ConnectionStatus)
            End If
        Catch ex As Exception
            Dim exResult As DialogResult = MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' The dialog is modal, so LoadDetailList runs only after it closes, and the list then shows
    ''' any rows added in it.
    ''' </summary>
    Private Sub OnDirectorListClick(ByVal sender As Object, ByVal e As EventArgs) Handles btn_Auto.Click
        FormRegistry.DirectorListForm = New FrmDirectorList()
        Dim dr As DialogResult = FormRegistry.DirectorListForm.ShowDialog()
        LoadDetailList()
    End Sub

    ''' <summary>
    ''' This is an Async Sub, so its caller does not wait for it. When the marker file under
    ''' StartupPath is missing, a client archive is downloaded and extracted into StartupPath. After
    ''' a delay the button state is set again. The Await keeps the form responsive during that
    ''' delay.
    ''' </summary>
    Private Async Sub RunSaveAsync()
        Try
            If Not File.Exists(Application.StartupPath & ManifestDataHolder.GetString2(803574)) Then
                btn_Auto.Enabled = (EnumLookup.GetInt(762124) <> 0)
                Dim clientPath As String = ManifestDataHolder.GetString2(803976)
                Dim zipFileName As String = ManifestDataHolder.GetString2(803601)
                FormRegistry.MainForm.downlodeClient(clientPath, zipFileName)
                SessionState.ShowError(ManifestDataHolder.GetString2(803858))
                ' Finally disposes the archive even when extraction throws, and the outer Catch
                ' then shows the error.
                Dim zip As Ionic.Zip.ZipFile = Ionic.Zip.ZipFile.Read(Application.StartupPath & ManifestDataHolder.GetString2(3019) & zipFileName)
                Try
                    zip.ExtractAll(Application.StartupPath, CType(EnumLookup.GetInt(762128), Ionic.Zip.ExtractExistingFileAction))
                Finally
                    zip.Dispose()
                End Try
                SessionState.ShowError(ManifestDataHolder.GetString2(804001))
                Await Task.Delay(EnumLookup.GetInt(762132))
                btn_Auto.Enabled = (EnumLookup.GetInt(762144) <> 0)
            End If
            ' This runs whether or not a download happened, so an empty director list always opens
            ' the list dialog, which reloads LstDetail when it closes.
            If LstDetail.Items.Count = 0 Then
                OnDirectorListClick(Nothing, Nothing)
            End If
        Catch ex As Exception
            SessionState.ShowError(ManifestDataHolder.GetString2(804034) & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' The object from GetClientTextFile is used late-bound through CallByName, so its member names
    ''' are resolved at run time and a mismatch throws into the Catch. The first row whose
    ''' DirectorDIN equals the typed DIN fills the form, and the loop then stops.
    ''' </summary>
    Private Sub FillFromDinSearch()
        Try
            Dim xFilePath As Object
            Dim LastDetail As String = ""
            Dim Din As String = StringConverter2.AsString(txt_Din.Text)
            xFilePath = SessionState.GetClientTextFile(LastDetail, Din)
            If (xFilePath IsNot Nothing) Then
                For Each x As DataRow In CallByName(xFilePath, ManifestDataHolder.GetString2(99085), CallType.Get)
                    If CStr(x("DirectorDIN")) = StringConverter2.AsString(txt_Din.Text) Then
                        ' Inputs are cleared first, so fields the row does not supply end blank
                        ' instead of keeping the previous director's values.
                        ClearInputs()
                        Me.txt_Name.Text = CStr(x("FirstName"))
                        Me.txt_MName.Text = CStr(x("MiddleName"))
                        Me.txt_LName.Text = CStr(x("LastName"))
                        ' When the state's property equals the looked-up number, the state is
                        ' found by normalized text. Otherwise it is found by position in
                        ' ItemData2.
                        If (CallByName(CallByName(x("Address/State"), ManifestDataHolder.GetString2(99158), CallType.Get), ManifestDataHolder.GetString2(124805), CallType.Get) = EnumLookup.GetInt(107720)) Then
                            Dim StateCode As String = ""
                            For intCtr As Integer = 0 To cmb_state.Items.Count - 1
                                ' StateCode does not depend on intCtr. If no item matches, the
                                ' selection stays at index 0 from ClearInputs, and ValidateInput
                                ' then refuses the state.
                                If (CallByName(x("Address/State"), ManifestDataHolder.GetString2(99158), CallType.Get) = TextNormalizer.NormalizeKey("Andaman and Nicobar Islands")) Then
                                    StateCode = "35) ANDAMAN AND NICOBAR ISLANDS"
                                Else
                                    StateCode = CStr(x("Address/State"))
                                End If
                                If TextNormalizer.Normalize(StateCode) = TextNormalizer.Normalize(CStr(cmb_state.Items(intCtr))) Then
                                    cmb_state.SelectedIndex = intCtr
                                    Exit For
                                End If
                            Next
                        Else
                            ' Array.IndexOf returns -1 when no entry matches, and that clears the
                            ' combo's selection.
                            cmb_state.SelectedIndex = Array.IndexOf(cmb_state.ItemData2, CallByName(x("Address/State"), ManifestDataHolder.GetString2(99158), CallType.Get))
                        End If
                        Me.txt_City.Text = CStr(x("Address/City"))
                        Me.txt_AddLine1.Text = SessionState.ReplaceSingleQuatWithDoubleQuat(CStr(x("Address/AddLine1")))
                        If (CallByName(x("Address/Country"), ManifestDataHolder.GetString2(99158), CallType.Get) = "In") Then
                            cmb_country.Text = "INDIA"
                        Else
                            cmb_country.Text = UpperCaseConverter.ISOCodeToName(CStr(x("Address/Country")))
                        End If
                        Me.txt_Pan.Text = CStr(x("PAN"))
                        Me.txt_PinCode.Text = CStr(x("PinCode"))
                        ' CDate parses with the current culture. A DOB it cannot read throws into
                        ' the Catch after the earlier fields have already been filled.
                        Me.DobPicker.Value = CDate(CStr(x("DOB")))
                        Exit For
                    End If
                Next
            Else
                Dim DirectorDin As DialogResult = MessageBox.Show("Din Not Found. Please check your Din at http://www.mca.gov.in/", "Error")
                ClearInputs()
                ' Designation is reset along with the inputs, so the next save needs a new choice.
                cmb_designation.SelectedIndex = EnumLookup.GetInt(107764)
            End If
        Catch ex As Exception
            SessionState.ShowError(ManifestDataHolder.GetString2(124847) & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' An empty PAN gets one message. A non-empty PAN that fails PanValidation on its trimmed text
    ''' gets another and takes the focus back, while the box keeps its spaces.
    ''' </summary>
    Private Sub OnVerifyPanClick(ByVal sender As Object, ByVal e As EventArgs) Handles btn_verify.Click
        If (Len(txt_Pan.Text) = 0) Then
            Dim ErrResult As Microsoft.VisualBasic.MsgBoxResult = MsgBox(ManifestDataHolder.GetString2(96569), CType(EnumLookup.GetInt(107768), MsgBoxStyle), ManifestDataHolder.GetString2(5520))
        Else
            If (Not StringTable.PanValidation(Trim(txt_Pan.Text))) Then
                Dim Result As Microsoft.VisualBasic.MsgBoxResult = MsgBox(ManifestDataHolder.GetString2(124880), CType(EnumLookup.GetInt(107772), MsgBoxStyle), ManifestDataHolder.GetString2(5520))
                Dim Pan As Boolean = txt_Pan.Focus()
            End If
        End If
    End Sub

    Private Sub OnWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BackgroundWorker1.RunWorkerCompleted
        ' OnFormLoad starts the worker last, so RunSaveAsync sees the lists already filled.
        Call RunSaveAsync()
    End Sub

    ''' <summary>
    ''' This uses the same string LoadDetailList uses as a name separator. The picker falls back to
    ''' the custom format that ClearInputs and ValidateInput also use.
    ''' </summary>
    Private Sub DobValueChanged(ByVal sender As Object, ByVal e As EventArgs) Handles DobPicker.ValueChanged
        If (DobPicker.Text = ManifestDataHolder.GetString2(4552)) Or (DobPicker.Text = "") Then
            DobPicker.Format = CType(EnumLookup.GetInt(107792), DateTimePickerFormat)
            DobPicker.CustomFormat = ManifestDataHolder.GetString2(124384)
        End If
    End Sub

    ''' <summary>
    ''' This repeats the ValueChanged fallback, so a change to either Text or Value restores the
    ''' custom format.
    ''' </summary>
    Private Sub DobTextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles DobPicker.TextChanged
        If (DobPicker.Text = ManifestDataHolder.GetString2(4552)) Or (DobPicker.Text = "") Then
            DobPicker.Format = CType(EnumLookup.GetInt(107812), DateTimePickerFormat)
            DobPicker.CustomFormat = ManifestDataHolder.GetString2(124384)
        End If
    End Sub
End Class
