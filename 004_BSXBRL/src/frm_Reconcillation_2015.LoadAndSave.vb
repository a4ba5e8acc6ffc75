' Collects share movement figures (increases, decreases, and opening and ending number and value)
' for one chosen year and type, and saves them to Schedule04. On load, the year combo is filled
' with a "Tyear" placeholder and the main and summary data are loaded. On Save, the year and type
' are checked first. Then the cached ReferenceData copy of Schedule04 decides whether the
' parameterless HandleSaveClick overload runs an UPDATE through _remoteServer, or
' SaveReconciliation runs instead. The overload shows its own error and rethrows, and the click
' handler relies on that to skip setting AppSettings.SaveFlag and reloading the summary.
Imports System.Data.OleDb
Imports BSXBRL.clsXBRL
Imports App

Partial Public Class frm_Reconcillation_2015
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The year combo sets the CYPY value that is written. The type combo's ItemData at the
    ''' selected index becomes the integer Type used both for the cache lookup and in the UPDATE.
    ''' </summary>
    Friend WithEvents cmb_Type As WebControl.WebCombo
    Friend WithEvents cmb_Year As WebControl.WebCombo
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    ''' <summary>
    ''' Each Inc Val/Num pair is read with getDecimalValue and bound to the matching
    ''' Value/NumOfShares column of the UPDATE. The Total boxes are saved as they are, not added up
    ''' here.
    ''' </summary>
    Friend WithEvents txt_IncValTotal As Microsoft.Web.WebUtil.WebTextBox
    Friend WithEvents txt_IncNumTotal As Microsoft.Web.WebUtil.WebTextBox
    Friend WithEvents txt_IncValSecurities As Microsoft.Web.WebUtil.WebTextBox
    Friend WithEvents txt_IncNumSecurities As Microsoft.Web.WebUtil.WebTextBox
    Friend WithEvents txt_IncValOtherShares As Microsoft.Web.WebUtil.WebTextBox
    Friend WithEvents txt_IncNumOtherShares As Microsoft.Web.WebUtil.WebTextBox
    Friend WithEvents txt_IncValAmalgamation As Microsoft.Web.WebUtil.WebTextBox
    Friend WithEvents txt_IncNumAmalgamation As Microsoft.Web.WebUtil.WebTextBox
    Friend WithEvents txt_IncValCash As Microsoft.Web.WebUtil.WebTextBox
    Friend WithEvents txt_IncNumCash As Microsoft.Web.WebUtil.WebTextBox
    Friend WithEvents txt_IncValAllotment As Microsoft.Web.WebUtil.WebTextBox
    Friend WithEvents txt_IncNumAllotment As Microsoft.Web.WebUtil.WebTextBox
    Friend WithEvents txt_IncValPlacement As Microsoft.Web.WebUtil.WebTextBox
    Friend WithEvents txt_IncNumPlacement As Microsoft.Web.WebUtil.WebTextBox
    Friend WithEvents txt_IncValRights As Microsoft.Web.WebUtil.WebTextBox
    Friend WithEvents txt_IncNumRights As Microsoft.Web.WebUtil.WebTextBox
    Friend WithEvents txt_IncValBonusShares As Microsoft.Web.WebUtil.WebTextBox
    Friend WithEvents txt_IncNumBonusShares As Microsoft.Web.WebUtil.WebTextBox
    Friend WithEvents txt_IncValPublicOffering As Microsoft.Web.WebUtil.WebTextBox
    Friend WithEvents txt_IncNumPublicOffering As Microsoft.Web.WebUtil.WebTextBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    ''' <summary>
    ''' The Dec pairs feed the decrease columns of the UPDATE (Redeemed, BoughtBack, OtherShares and
    ''' the Decr totals) in the same way as the Inc pairs.
    ''' </summary>
    Friend WithEvents txt_DecValTotal As Microsoft.Web.WebUtil.WebTextBox
    Friend WithEvents txt_DecNumTotal As Microsoft.Web.WebUtil.WebTextBox
    Friend WithEvents txt_DecValOtherShares As Microsoft.Web.WebUtil.WebTextBox
    Friend WithEvents txt_DecNumOtherShares As Microsoft.Web.WebUtil.WebTextBox
    Friend WithEvents txt_DecValBoughtBack As Microsoft.Web.WebUtil.WebTextBox
    Friend WithEvents txt_DecNumBoughtBack As Microsoft.Web.WebUtil.WebTextBox
    Friend WithEvents txt_DecValRedeemed As Microsoft.Web.WebUtil.WebTextBox
    Friend WithEvents txt_DecNumRedeemed As Microsoft.Web.WebUtil.WebTextBox
    ''' <summary>
    ''' The opening and ending boxes are bound by their own names, not by the variable names in the
    ''' update. txt_NumOpening goes to OpeningBalance, txt_ValOpening to ValonBalance, txt_NumEnding
    ''' to NumEndBalance and txt_ValEnding to EndValBalance.
    ''' </summary>
    Friend WithEvents txt_ValOpening As Microsoft.Web.WebUtil.WebTextBox
    Friend WithEvents txt_NumOpening As Microsoft.Web.WebUtil.WebTextBox
    Friend WithEvents txt_ValEnding As Microsoft.Web.WebUtil.WebTextBox
    Friend WithEvents txt_NumEnding As Microsoft.Web.WebUtil.WebTextBox
    Friend WithEvents btn_Close As System.Windows.Forms.Button
    Friend WithEvents btn_ClearAll As System.Windows.Forms.Button
    Friend WithEvents btn_Save As System.Windows.Forms.Button
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents txt_diffofvalue As Microsoft.Web.WebUtil.WebTextBox
    Friend WithEvents txt_diffnumshare As Microsoft.Web.WebUtil.WebTextBox
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents txt_valueofsharecurryaer As Microsoft.Web.WebUtil.WebTextBox
    Friend WithEvents txt_numofcurrshare As Microsoft.Web.WebUtil.WebTextBox
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents Label28 As System.Windows.Forms.Label
    ''' <summary>
    ''' The other-allotment, other-placement and employee pairs are bound in the UPDATE just like
    ''' the other increase pairs. EmployeeValue is placed directly after EmployeeNumOfShares there,
    ''' not among the other values.
    ''' </summary>
    Friend WithEvents txt_IncValOthAllotment As Microsoft.Web.WebUtil.WebTextBox
    Friend WithEvents txt_IncNumOthAllotment As Microsoft.Web.WebUtil.WebTextBox
    Friend WithEvents txt_IncValOthPlacement As Microsoft.Web.WebUtil.WebTextBox
    Friend WithEvents txt_IncNumOthPlacement As Microsoft.Web.WebUtil.WebTextBox
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents txt_IncValEmployee As Microsoft.Web.WebUtil.WebTextBox
    Friend WithEvents txt_IncNumEmployee As Microsoft.Web.WebUtil.WebTextBox

#Region "Form Level Functions"

    ''' <summary>
    ''' Dispose(True) runs as soon as closing starts, so this form instance is not meant to be shown
    ''' again after it closes.
    ''' </summary>
    Private Sub HandleFormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        Me.Dispose(True)
    End Sub

#End Region

#Region "Load Function"

    ''' <summary>
    ''' The group boxes are passed to LockUnLockGroupBox before any data loads. The year combo gets
    ''' the "Tyear" placeholder that the Save handler treats as "no year chosen".
    ''' </summary>
    Private Sub HandleFormLoad(ByVal s As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        LockUnLockGroupBox(GroupBox1, True)
        LockUnLockGroupBox(GroupBox2, True)
        LockUnLockGroupBox(GroupBox3, True)

        Call FillRadCombo(cmb_Year, "Tyear")
        Call LoadMainData()
        Call LoadSummaryData()
    End Sub

#End Region

#Region "Button Click "

    Private Sub HandleSaveClick(ByVal s As Object, ByVal e As System.EventArgs) Handles btn_Save.Click
        ' "Tyear" is the placeholder put in at load. Saving with it still selected stops here and
        ' moves focus back to the year combo.
        If cmb_Year.SelectedValue = "Tyear" Then
            Dim msg As DialogResult = WarningBoxOKOnly("Please Select the Year " & "")
            Dim vsfd As Boolean = GotoControl(cmb_Year)
            Exit Sub
        End If
        ' Or does not short-circuit, so GetTagName runs even when the placeholder is selected.
        ' Either a Nothing tag or the placeholder value rejects the save.
        If (GetTagName(CStr(cmb_Type.SelectedValue)) = Nothing) Or (cmb_Type.SelectedValue = "Tyear") Then
            Dim msg As DialogResult = WarningBoxOKOnly("Please Select the Type ")
            Dim fgcb As Boolean = GotoControl(cmb_Type)
            Exit Sub
        End If

        ' The choice between update and insert rests on rows already held in ReferenceData, not on
        ' a fresh database query. For example, if ItemData is 3, the filter becomes Type='3', and
        ' any matching cached row sends control to the UPDATE overload.
        If ReferenceData.Tables("Schedule04").Select("Type='" & CInt(cmb_Type.ItemData(cmb_Type.SelectedIndex)) & "'").Length > 0 Then
            Try
                ' The overload has already shown the error text before rethrowing, so this catch
                ' only exits. SaveFlag stays unset and the summary is not reloaded after a thrown
                ' failure.
                HandleSaveClick()
            Catch
                Exit Sub
            End Try
        Else
            ' This branch runs only when the cache has no row for the selected type.
            SaveReconciliation()
        End If
        ' The flag is set after the insert path or an update that did not throw. The summary is then
        ' reloaded, so the grid reflects the table after the write.
        AppSettings.SaveFlag = True
        LoadSummaryData()
    End Sub

    ''' <summary>
    ''' Updates the existing Schedule04 row for the selected type with every figure on the form.
    ''' Failures reported by the server without an exception end in a message box and a normal
    ''' return. Thrown failures are shown and then rethrown to the caller.
    ''' </summary>
    Private Sub HandleSaveClick()
        Try
            ' The data source is built as LogPath, a backslash, CompanyId and "FillAll". For
            ' example, LogPath "L" and CompanyId "7" give "Data Source=L\7FillAll".
            Dim sSql As String = AppSettings.LogPath & "\" & AppSettings.CompanyId & "FillAll"
            Dim sqlDbconn As Object = "Data Source=" & sSql
            Dim MsgDB As String = ""
            ' The connection has to be set up here, before the command is run through the same
            ' _remoteServer below.
            _remoteServer.InitialiseConn(AppSettings.Connection, CStr(sqlDbconn), getProviderName(), 1)
            Dim cmd As OleDbCommand = New OleDbCommand()
            ' The parameters below are added in the same order as their placeholders appear in
            ' this text, from PubOfferNumOfShares through Ctype. Keep that order when adding or
            ' moving a column.
            MsgDB = "UPDATE Schedule04 SET PubOfferNumOfShares=@PubOfferNumOfShares, BonusNumOfShares=@BonusNumOfShares, " &
                                  "RightsNumOfShares=@RightsNumOfShares, PlacementNumOfShares=@PlacementNumOfShares, " &
                                  "OthPlacementNumOfShares=@OthPlacementNumOfShares,AllotmentNumOfShares=@AllotmentNumOfShares," &
                                  "OthAllotmentNumOfShares=@OthAllotmentNumOfShares,EmployeeNumOfShares=@EmployeeNumOfShares," &
                                  "EmployeeValue=@EmployeeValue,CashNumOfShares=@CashNumOfShares,AmalgamationNumOfShares=@AmalgamationNumOfShares," &
                                  "OtherSharesNumOfShares=@OtherSharesNumOfShares,SecNumOfShares=@SecNumOfShares,TotalNumOfShares=@TotalNumOfShares," &
                                  "PubOfferValue=@PubOfferValue,BonusValue=@BonusValue,RightsValue=@RightsValue,PlacementValue=@PlacementValue," &
                                  "OthPlacementValue=@OthPlacementValue,AllotmentValue=@AllotmentValue,OthAllotmentValue=@OthAllotmentValue," &
                                  "CashValue=@CashValue,AmalgamationValue=@AmalgamationValue,OtherSharesValue=@OtherSharesValue,SecValue=@SecValue," &
                                  "TotalValue=@TotalValue," &
                                  "RedeemedNumOfShares=@RedeemedNumOfShares,BoughtBackNumOfShares=@BoughtBackNumOfShares," &
                                  "OtherSharesNumOfDecr=@OtherSharesNumOfDecr,TotalNumOfDecr=@TotalNumOfDecr," &
                                  "RedeemedValue=@RedeemedValue,BoughtBackValue=@BoughtBackValue,OtherSharesValueDecr=@OtherSharesValueDecr,TotalValueDecr=@TotalValueDecr," &
                                  "OpeningBalance=@OpeningBalance,NumEndBalance=@NumEndBalance,ValonBalance=@ValonBalance,EndValBalance=@EndValBalance," &
                                  "CYPY=@CYPY,Type=@Type WHERE NoteIndex =@NoteIndex AND Type=@Ctype"
            ' Each box's decimal value is turned into a string and passed through NumberDBType
            ' before binding. Every figure therefore takes the same conversion path, whatever
            ' column it goes to.
            Dim PubOfferNumOfShares As OleDbParameter = cmd.Parameters.AddWithValue("@PubOfferNumOfShares", NumberDBType(CStr(txt_IncNumPublicOffering.getDecimalValue)))
            Dim BonusNumOfShares As OleDbParameter = cmd.Parameters.AddWithValue("@BonusNumOfShares", NumberDBType(CStr(txt_IncNumBonusShares.getDecimalValue)))
            Dim RightsNumOfShares As OleDbParameter = cmd.Parameters.AddWithValue("@RightsNumOfShares", NumberDBType(CStr(txt_IncNumRights.getDecimalValue)))
            Dim PlacementNumOfShares As OleDbParameter = cmd.Parameters.AddWithValue("@PlacementNumOfShares", NumberDBType(CStr(txt_IncNumPlacement.getDecimalValue)))
            Dim OthPlacementNumOfShares As OleDbParameter = cmd.Parameters.AddWithValue("@OthPlacementNumOfShares", NumberDBType(CStr(txt_IncNumOthPlacement.getDecimalValue)))
            Dim AllotmentNumOfShares As OleDbParameter = cmd.Parameters.AddWithValue("@AllotmentNumOfShares", NumberDBType(CStr(txt_IncNumAllotment.getDecimalValue)))
            Dim OthAllotmentNumOfShares As OleDbParameter = cmd.Parameters.AddWithValue("@OthAllotmentNumOfShares", NumberDBType(CStr(txt_IncNumOthAllotment.getDecimalValue)))
            Dim EmployeeNumOfShares As OleDbParameter = cmd.Parameters.AddWithValue("@EmployeeNumOfShares", NumberDBType(CStr(txt_IncNumEmployee.getDecimalValue)))
            Dim EmployeeValue As OleDbParameter = cmd.Parameters.AddWithValue("@EmployeeValue", NumberDBType(CStr(txt_IncValEmployee.getDecimalValue)))
            Dim CashNumOfShares As OleDbParameter = cmd.Parameters.AddWithValue("@CashNumOfShares", NumberDBType(CStr(txt_IncNumCash.getDecimalValue)))
            Dim AmalgamationNumOfShares As OleDbParameter = cmd.Parameters.AddWithValue("@AmalgamationNumOfShares", NumberDBType(CStr(txt_IncNumAmalgamation.getDecimalValue)))
            Dim OtherSharesNumOfShares As OleDbParameter = cmd.Parameters.AddWithValue("@OtherSharesNumOfShares", NumberDBType(CStr(txt_IncNumOtherShares.getDecimalValue)))
            Dim SecNumOfShares As OleDbParameter = cmd.Parameters.AddWithValue("@SecNumOfShares", NumberDBType(CStr(txt_IncNumSecurities.getDecimalValue)))
            Dim TotalNumOfShares As OleDbParameter = cmd.Parameters.AddWithValue("@TotalNumOfShares", NumberDBType(CStr(txt_IncNumTotal.getDecimalValue)))
            Dim PubOfferValue As OleDbParameter = cmd.Parameters.AddWithValue("@PubOfferValue", NumberDBType(CStr(txt_IncValPublicOffering.getDecimalValue)))
            Dim BonusValue As OleDbParameter = cmd.Parameters.AddWithValue("@BonusValue", NumberDBType(CStr(txt_IncValBonusShares.getDecimalValue)))
            Dim RightsValue As OleDbParameter = cmd.Parameters.AddWithValue("@RightsValue", NumberDBType(CStr(txt_IncValRights.getDecimalValue)))
            Dim PlacementValue As OleDbParameter = cmd.Parameters.AddWithValue("@PlacementValue", NumberDBType(CStr(txt_IncValPlacement.getDecimalValue)))
            Dim OthPlacementValue As OleDbParameter = cmd.Parameters.AddWithValue("@OthPlacementValue", NumberDBType(CStr(txt_IncValOthPlacement.getDecimalValue)))
            Dim AllotmentValue As OleDbParameter = cmd.Parameters.AddWithValue("@AllotmentValue", NumberDBType(CStr(txt_IncValAllotment.getDecimalValue)))
            Dim OthAllotmentValue As OleDbParameter = cmd.Parameters.AddWithValue("@OthAllotmentValue", NumberDBType(CStr(txt_IncValOthAllotment.getDecimalValue)))
            Dim CashValue As OleDbParameter = cmd.Parameters.AddWithValue("@CashValue", NumberDBType(CStr(txt_IncValCash.getDecimalValue)))
            Dim AmalgamationValue As OleDbParameter = cmd.Parameters.AddWithValue("@AmalgamationValue", NumberDBType(CStr(txt_IncValAmalgamation.getDecimalValue)))
            Dim OtherSharesValue As OleDbParameter = cmd.Parameters.AddWithValue("@OtherSharesValue", NumberDBType(CStr(txt_IncValOtherShares.getDecimalValue)))
            Dim SecValue As OleDbParameter = cmd.Parameters.AddWithValue("@SecValue", NumberDBType(CStr(txt_IncValSecurities.getDecimalValue)))
            Dim TotalValue As OleDbParameter = cmd.Parameters.AddWithValue("@TotalValue", NumberDBType(CStr(txt_IncValTotal.getDecimalValue)))
            Dim RedeemedNumOfShares As OleDbParameter = cmd.Parameters.AddWithValue("@RedeemedNumOfShares", NumberDBType(CStr(txt_DecNumRedeemed.getDecimalValue)))
            Dim BoughtBackNumOfShares As OleDbParameter = cmd.Parameters.AddWithValue("@BoughtBackNumOfShares", NumberDBType(CStr(txt_DecNumBoughtBack.getDecimalValue)))
            Dim OtherSharesNumOfDecr As OleDbParameter = cmd.Parameters.AddWithValue("@OtherSharesNumOfDecr", NumberDBType(CStr(txt_DecNumOtherShares.getDecimalValue)))
            Dim TotalNumOfDecr As OleDbParameter = cmd.Parameters.AddWithValue("@TotalNumOfDecr", NumberDBType(CStr(txt_DecNumTotal.getDecimalValue)))
            Dim RedeemedValue As OleDbParameter = cmd.Parameters.AddWithValue("@RedeemedValue", NumberDBType(CStr(txt_DecValRedeemed.getDecimalValue)))
            Dim BoughtBackValue As OleDbParameter = cmd.Parameters.AddWithValue("@BoughtBackValue", NumberDBType(CStr(txt_DecValBoughtBack.getDecimalValue)))
            Dim OtherSharesValueDecr As OleDbParameter = cmd.Parameters.AddWithValue("@OtherSharesValueDecr", NumberDBType(CStr(txt_DecValOtherShares.getDecimalValue)))
            Dim TotalValueDecr As OleDbParameter = cmd.Parameters.AddWithValue("@TotalValueDecr", NumberDBType(CStr(txt_DecValTotal.getDecimalValue)))
            ' The @OpeningBalance parameter takes the opening number of shares, even though the
            ' local variable is called ValOpening.
            Dim ValOpening As OleDbParameter = cmd.Parameters.AddWithValue("@OpeningBalance", NumberDBType(CStr(txt_NumOpening.getDecimalValue)))
            Dim NumEndBalance As OleDbParameter = cmd.Parameters.AddWithValue("@NumEndBalance", NumberDBType(CStr(txt_NumEnding.getDecimalValue)))

            Dim ValonBalance As OleDbParameter = cmd.Parameters.AddWithValue("@ValonBalance", NumberDBType(CStr(txt_ValOpening.getDecimalValue)))
            Dim EndValBalance As OleDbParameter = cmd.Parameters.AddWithValue("@EndValBalance", NumberDBType(CStr(txt_ValEnding.getDecimalValue)))

            ' Only the exact text "Previous Year" picks AppSettings.Original. Every other
            ' selection uses AppSettings.Current. CInt throws if the chosen setting is not
            ' numeric, and the Catch below then shows and rethrows that error.
            If cmb_Year.SelectedValue = "Previous Year" Then
                SelectedYear = CInt(AppSettings.Original)
            Else
                SelectedYear = CInt(AppSettings.Current)
            End If

            ' SelectedYear is a shared member, not a local, so the year set here stays on the form
            ' after this call.
            Dim Cypy As OleDbParameter = cmd.Parameters.AddWithValue("@CYPY", SelectedYear)
            Dim type As OleDbParameter = cmd.Parameters.AddWithValue("@type", CInt(cmb_Type.ItemData(cmb_Type.SelectedIndex)))

            ' @g_status is bound to the same SelectedYear value as @CYPY.
            Dim status As OleDbParameter = cmd.Parameters.AddWithValue("@g_status", SelectedYear)
            ' The type read from the combo fills the WHERE clause, so it picks which existing row
            ' is changed. The SET list writes the same type back to the Type column.
            Dim [ctype] As OleDbParameter = cmd.Parameters.AddWithValue("@Ctype", CInt(cmb_Type.ItemData(cmb_Type.SelectedIndex)))

            ' The And operands run left to right, so ConnectionStatus is read after
            ' ExecuteNonQueryNew returns. Success needs exactly one affected row and an empty
            ' status. If zero rows change with an empty status, the else branch shows an empty
            ' message.
            If _remoteServer.ExecuteNonQueryNew(AppSettings.Connection, MsgDB, AppSettings.ConnectionStatus, CreateOleData(cmd)) = 1 And CStr(AppSettings.ConnectionStatus) = "" Then
                Dim msg As DialogResult = WarningBoxOKOnly("Data Updated Successfully!")
            Else
                ' Failures reported here return normally, so the click handler still sets SaveFlag
                ' and reloads the summary.
                Dim msg As DialogResult = WarningBoxOKOnly(AppSettings.ConnectionStatus)
            End If

        Catch ex As Exception
            ' The message is shown here before Throw rethrows the same exception. That is why the
            ' caller's Catch only exits without reporting anything.
            Dim msg As DialogResult = WarningBoxOKOnly(ex.Message)
            Throw
        End Try
    End Sub

#End Region

End Class
