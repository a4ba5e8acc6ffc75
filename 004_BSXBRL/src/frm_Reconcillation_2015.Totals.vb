' Loads and keeps consistent a share-capital reconciliation for the type chosen in cmb_Type.
' Choosing a type reads opening, movement and ending figures from the shared ReferenceData,
' Configuration and CompanyDetails tables and a remote AllColumnMaster table. After that, the
' TextChanged handlers keep the totals current as a chain: component boxes feed the increase and
' decrease totals, those totals and the opening feed the ending figure, and the ending feeds the
' difference against the current-year figure. Every box is read through CmpD and Val and written
' through Common.NumberFormat, so text that Val cannot parse counts as zero.
Imports System.Data.OleDb
Partial Public Class frm_Reconcillation_2015
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs on every type change. Both the hide branch and the loading branch fall through to the
    ''' closing recalculation. Only a failure during loading returns early, which leaves the boxes
    ''' filled only as far as the load got.
    ''' </summary>
    Private Sub UpdateReconciliationView(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmb_Type.SelectedIndexChanged
        ' Or evaluates both tests. A type whose ItemData equals MyCode ignoring case, or whose
        ' MyCode contains "NO DATA", hides the groups instead of loading.
        If UCase(cmb_Type.ItemData) = UCase(cmb_Type.MyCode) Or InStr(UCase(cmb_Type.MyCode), "NO DATA") <> 0 Then
            GroupBox1.Visible = False
            GroupBox2.Visible = False
            GroupBox3.Visible = False
        Else
            Try
                ' Types 1.3 and 1.4 pass opposite "Is" flags to the redeemed-decrease and
                ' rights-increase boxes and hide all four of them. Other types leave these boxes
                ' untouched, and nothing in this method makes them visible again.
                If cmb_Type.SelectedItem.Text = "1.3" Then
                    txt_DecNumRedeemed.AddParameter("Is", "0")
                    txt_DecValRedeemed.AddParameter("Is", "0")
                    txt_IncNumRights.AddParameter("Is", "1")
                    txt_IncValRights.AddParameter("Is", "1")

                    txt_DecNumRedeemed.Visible = False
                    txt_DecValRedeemed.Visible = False
                    txt_IncNumRights.Visible = False
                    txt_IncValRights.Visible = False

                ElseIf cmb_Type.SelectedItem.Text = "1.4" Then
                    txt_DecNumRedeemed.AddParameter("Is", "1")
                    txt_DecValRedeemed.AddParameter("Is", "1")
                    txt_IncNumRights.AddParameter("Is", "0")
                    txt_IncValRights.AddParameter("Is", "0")

                    txt_DecNumRedeemed.Visible = False
                    txt_DecValRedeemed.Visible = False
                    txt_IncNumRights.Visible = False
                    txt_IncValRights.Visible = False

                End If

                ' On the loading path the three groups are shown.
                GroupBox1.Visible = True
                GroupBox2.Visible = True
                GroupBox3.Visible = True

                AddRequiredValidators()
                ' Val keeps only the leading numeric part of Field2, so the label can differ from
                ' srNo on the next line, which keeps the full string. If no configuration row
                ' matches, indexing (0) throws and the Catch reports it and skips the rest of the load.
                Label26.Text = Val(ReconciliationData.Tables("Configuration").Select("Field0='" & "50_13UserNotes_" & UCase(Trim(cmb_Type.ItemData)) & "_" & "'")(0).Item("Field2"))
                Dim srNo As String = CStr(ReconciliationData.Tables("Configuration").Select("Field0='" & "50_13UserNotes_" & UCase(Trim(cmb_Type.ItemData)) & "_" & "'")(0).Item("Field2"))
                Dim columnData As New DataSet
                Dim openingShares As Double = 0
                Dim openingValue As Double = 0
                Dim currentShares As Double = 0
                Dim currentValue As Double = 0
                Dim companyValue As String
                ' If CompanyDetails has no row for CompanyId, the (0) index throws into the Catch.
                ' The converted value is passed through Common.R_System to InitialiseConn before
                ' GetDataSet fills columnData with AllColumnMaster.
                companyValue = Common.R_Date(GF.F_UC(ReconciliationData.Tables("CompanyDetails").Select("CompCode='" & CompanyId & "'")(0).Item("BValue")))
                _remoteServer.InitialiseConn(Connection, Common.R_System(companyValue), GF.Encrypt(ms), 0)
                _remoteServer.GetDataSet(Connection, "MapMaster", ConnectionStatus, columnData, "AllColumnMaster")
                ' Unlike the Configuration lookup, this key does not uppercase ItemData. Field3
                ' becomes the RepeatingID whose rows count as the current-year figure, while
                ' RepeatingID 0 rows give the opening.
                Dim columnId As Integer = Val(columnData.Tables("AllColumnMaster").Select("Field0='" & "50_13UserNotes" & "_" & Trim(cmb_Type.ItemData) & "_" & "'")(0).Item("Field3"))
                ' When the chosen year text differs from Year_value, the opening is the sum of the
                ' RepeatingID 0 rows for that year context, srNo and gCoRegnNo. For example, rows
                ' with 6_num of 400 and 600 give an opening of 1,000. Otherwise the opening is
                ' blanked and locked.
                If Not Trim(cmb_Year.Text) = Val(Year_value) Then
                    For Each openingRow As DataRow In ReferenceData.Tables(0).Select("FilingIndicator='" & "BD01" & "'  and ContextID='" & Trim(cmb_Year.ItemData) & "' and SrNo='" & srNo & "' and RepeatingID='" & 0 & "'  and ShareCapitalTypeID='" & gCoRegnNo & "' ")
                        openingShares = openingShares + Val(Common.ToNumeric(openingRow.Item("6_num")))
                        openingValue = openingValue + Val(Common.ToNumeric(openingRow.Item("6_val")))
                    Next
                    txt_NumOpening.Text = Common.NumberFormat(openingShares)
                    txt_ValOpening.Text = Common.NumberFormat(openingValue)
                Else
                    ' Blanking the opening fires CalculateEndingShares and CalculateEndingValue
                    ' with a zero opening. Nothing in this method re-enables these boxes on a
                    ' later selection.
                    txt_NumOpening.Text = ""
                    txt_ValOpening.Text = ""

                    txt_NumOpening.Enabled = False
                    txt_ValOpening.Enabled = False
                End If
                ' The current-year totals use the same filter with RepeatingID set to columnId.
                ' For example, matching 6_val values of 250 and 750 show 1,000 in
                ' txt_valueofsharecurryaer.
                For Each currentRow As DataRow In ReferenceData.Tables(0).Select("FilingIndicator='" & "BD01" & "'  and ContextID='" & Trim(cmb_Year.ItemData) & "' and SrNo='" & srNo & "' and RepeatingID='" & Val(columnId) & "'  and ShareCapitalTypeID='" & gCoRegnNo & "' ")
                    currentShares = currentShares + Val(Common.ToNumeric(currentRow.Item("6_num")))
                    currentValue = currentValue + Val(Common.ToNumeric(currentRow.Item("6_val")))
                Next
                txt_numofcurrshare.Text = Common.NumberFormat(currentShares)
                txt_valueofsharecurryaer.Text = Common.NumberFormat(currentValue)
                If ReferenceData.Tables.Count > 0 Then
                    ' If several saved rows match this type, each pass overwrites the same boxes,
                    ' so the last row's figures remain. With no match, the boxes are cleared
                    ' instead.
                    If ReferenceData.Tables(0).Select(Common.GetAdvFltr("SrNo='" & "50_13UserNotes_" & UCase(Trim(cmb_Type.ItemData)) & "_" & "'")).Length > 0 Then
                        For Each drs1 As DataRow In ReferenceData.Tables(0).Select(Common.GetAdvFltr("SrNo='" & "50_13UserNotes_" & UCase(Trim(cmb_Type.ItemData)) & "_" & "'"))
                            Dim drs As DataRow = drs1
                            ' Each assignment raises TextChanged, so the sum handlers run as
                            ' components arrive. The stored totals (92, 95) and ending (97),
                            ' assigned later in the loop, replace those running results until the
                            ' closing recalculation.
                            txt_IncNumPublicOffering.Text = Common.NumberFormat(Val(Common.ToNumeric(drs.Item("86_num"))))
                            txt_IncNumBonusShares.Text = Common.NumberFormat(Val(Common.ToNumeric(drs.Item("87_num"))))
                            txt_IncNumRights.Text = Common.NumberFormat(Val(Common.ToNumeric(drs.Item("88_num"))))
                            txt_IncNumPlacement.Text = Common.NumberFormat(Val(Common.ToNumeric(drs.Item("supplementarycol1_num"))))
                            txt_IncNumAllotment.Text = Common.NumberFormat(Val(Common.ToNumeric(drs.Item("aggregateamount_num"))))
                            txt_IncNumOthPlacement.Text = Common.NumberFormat(Val(Common.ToNumeric(drs.Item("supplementarycol2_num"))))
                            txt_IncNumOthAllotment.Text = Common.NumberFormat(Val(Common.ToNumeric(drs.Item("afmula_num"))))
                            txt_IncNumEmployee.Text = Common.NumberFormat(Val(Common.ToNumeric(drs.Item("85_num"))))
                            txt_IncValEmployee.Text = Common.NumberFormat(Val(Common.ToNumeric(drs.Item("85_val"))))
                            txt_IncNumCash.Text = Common.NumberFormat(Val(Common.ToNumeric(drs.Item("89_num"))))
                            txt_IncNumAmalgamation.Text = Common.NumberFormat(Val(Common.ToNumeric(drs.Item("90_num"))))
                            txt_IncNumOtherShares.Text = Common.NumberFormat(Val(Common.ToNumeric(drs.Item("scm3_num"))))
                            txt_IncNumSecurities.Text = Common.NumberFormat(Val(Common.ToNumeric(drs.Item("91_num"))))
                            txt_IncNumTotal.Text = Common.NumberFormat(Val(Common.ToNumeric(drs.Item("92_num"))))
                            txt_IncValPublicOffering.Text = Common.NumberFormat(Val(Common.ToNumeric(drs.Item("86_val"))))
                            txt_IncValBonusShares.Text = Common.NumberFormat(Val(Common.ToNumeric(drs.Item("87_val"))))
                            txt_IncValRights.Text = Common.NumberFormat(Val(Common.ToNumeric(drs.Item("88_val"))))
                            txt_IncValPlacement.Text = Common.NumberFormat(Val(Common.ToNumeric(drs.Item("supplementarycol1_val"))))
                            txt_IncValAllotment.Text = Common.NumberFormat(Val(Common.ToNumeric(drs.Item("aggregateamount_val"))))
                            txt_IncValOthPlacement.Text = Common.NumberFormat(Val(Common.ToNumeric(drs.Item("supplementarycol2_val"))))
                            txt_IncValOthAllotment.Text = Common.NumberFormat(Val(Common.ToNumeric(drs.Item("afmula_val"))))
                            txt_IncValCash.Text = Common.NumberFormat(Val(Common.ToNumeric(drs.Item("89_val"))))
                            txt_IncValAmalgamation.Text = Common.NumberFormat(Val(Common.ToNumeric(drs.Item("90_val"))))
                            txt_IncValOtherShares.Text = Common.NumberFormat(Val(Common.ToNumeric(drs.Item("scm3_val"))))
                            txt_IncValSecurities.Text = Common.NumberFormat(Val(Common.ToNumeric(drs.Item("91_val"))))
                            txt_IncValTotal.Text = Common.NumberFormat(Val(Common.ToNumeric(drs.Item("92_val"))))
                            txt_DecNumRedeemed.Text = Common.NumberFormat(Val(Common.ToNumeric(drs.Item("93_num"))))
                            txt_DecNumBoughtBack.Text = Common.NumberFormat(Val(Common.ToNumeric(drs.Item("94_num"))))
                            txt_DecNumOtherShares.Text = Common.NumberFormat(Val(Common.ToNumeric(drs.Item("scm4_num"))))
                            txt_DecNumTotal.Text = Common.NumberFormat(Val(Common.ToNumeric(drs.Item("95_num"))))
                            txt_DecValRedeemed.Text = Common.NumberFormat(Val(Common.ToNumeric(drs.Item("93_val"))))
                            txt_DecValBoughtBack.Text = Common.NumberFormat(Val(Common.ToNumeric(drs.Item("94_val"))))
                            txt_DecValOtherShares.Text = Common.NumberFormat(Val(Common.ToNumeric(drs.Item("scm4_val"))))
                            txt_DecValTotal.Text = Common.NumberFormat(Val(Common.ToNumeric(drs.Item("95_val"))))
                            ' The stored opening (96) replaces the summed opening only when the
                            ' year differs from Year_value. For the current year the opening stays
                            ' blank.
                            If Not Trim(cmb_Year.Text) = Val(Year_value) Then
                                txt_NumOpening.Text = Common.NumberFormat(Val(Common.ToNumeric(drs.Item("96_num"))))
                                txt_ValOpening.Text = Common.NumberFormat(Val(Common.ToNumeric(drs.Item("96_val"))))
                            End If
                            txt_NumEnding.Text = Common.NumberFormat(Val(Common.ToNumeric(drs.Item("97_num"))))
                            txt_ValEnding.Text = Common.NumberFormat(Val(Common.ToNumeric(drs.Item("97_val"))))
                        Next

                    Else
                        ClearTextBoxes()
                    End If
                End If
            Catch ex As Exception
                ' Exit Sub skips the closing recalculation, so the totals and differences keep
                ' whatever was written before the failure.
                MsgBox(ex.Message, MsgBoxStyle.Exclamation)
                Exit Sub
            End Try

        End If
        Try
            ' Recomputes the increase totals from their component boxes, replacing the stored 92
            ' totals. A changed total cascades through the ending handlers to the difference
            ' boxes. Errors here are swallowed. The decrease totals are not recomputed, so they
            ' keep the stored 95 values.
            SumIncreaseShares(Nothing, Nothing)
            SumIncreaseValues(Nothing, Nothing)
        Catch ex As Exception
        End Try
        Try
            ' The differences are also set directly, because the cascade only runs when an ending
            ' box's text actually changes. For example, a current figure of 1,150 against an
            ' ending of 1,100 gives 50.
            txt_diffnumshare.Text = Common.NumberFormat(Val(CmpD(txt_numofcurrshare)) - Val(CmpD(txt_NumEnding)))
            txt_diffofvalue.Text = Common.NumberFormat(Val(CmpD(txt_valueofsharecurryaer)) - Val(CmpD(txt_ValEnding)))
        Catch ex As Exception
        End Try

    End Sub
    Private Sub CalculateEndingShares(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_NumOpening.TextChanged, txt_IncNumTotal.TextChanged, txt_DecNumTotal.TextChanged
        ' Ending equals opening plus the increase total minus the decrease total. For example,
        ' 1,000 + 200 - 50 gives 1,150. Writing the ending raises CalculateShareDifference.
        txt_NumEnding.Text = Common.NumberFormat(Val(CmpD(txt_NumOpening)) + Val(CmpD(txt_IncNumTotal)) - Val(CmpD(txt_DecNumTotal)))
    End Sub
    Private Sub SumIncreaseShares(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_IncNumPublicOffering.TextChanged, txt_IncNumBonusShares.TextChanged, txt_IncNumRights.TextChanged, txt_IncNumPlacement.TextChanged, txt_IncNumAllotment.TextChanged, txt_IncNumCash.TextChanged, txt_IncNumAmalgamation.TextChanged, txt_IncNumOtherShares.TextChanged, txt_IncNumSecurities.TextChanged, txt_IncNumEmployee.TextChanged, txt_IncNumOthPlacement.TextChanged, txt_IncNumOthAllotment.TextChanged
        ' Adds all twelve increase components, including the employee box and the two other
        ' placement and allotment boxes. Writing the total raises CalculateEndingShares, so an
        ' edit to any component reaches the ending and the difference.
        txt_IncNumTotal.Text = Common.NumberFormat(Val(CmpD(txt_IncNumPublicOffering)) + Val(CmpD(txt_IncNumBonusShares)) + Val(CmpD(txt_IncNumRights)) + Val(CmpD(txt_IncNumPlacement)) + Val(CmpD(txt_IncNumAllotment)) + Val(CmpD(txt_IncNumCash)) + Val(CmpD(txt_IncNumAmalgamation)) + Val(CmpD(txt_IncNumOtherShares)) + Val(CmpD(txt_IncNumSecurities)) + Val(CmpD(txt_IncNumOthPlacement)) + Val(CmpD(txt_IncNumOthAllotment)) + Val(CmpD(txt_IncNumEmployee)))

    End Sub
    Private Sub SumDecreaseShares(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_DecNumRedeemed.TextChanged, txt_DecNumBoughtBack.TextChanged, txt_DecNumOtherShares.TextChanged
        ' The three decrease components feed txt_DecNumTotal, which in turn raises
        ' CalculateEndingShares.
        txt_DecNumTotal.Text = Common.NumberFormat(Val(CmpD(txt_DecNumRedeemed)) + Val(CmpD(txt_DecNumBoughtBack)) + Val(CmpD(txt_DecNumOtherShares)))

    End Sub
    Private Sub CalculateEndingValue(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_ValOpening.TextChanged, txt_IncValTotal.TextChanged, txt_DecValTotal.TextChanged
        ' Value counterpart of CalculateEndingShares. For example, an opening of 5,000 plus
        ' increases of 800 minus decreases of 300 gives 5,500.
        txt_ValEnding.Text = Common.NumberFormat(Val(CmpD(txt_ValOpening)) + Val(CmpD(txt_IncValTotal)) - Val(CmpD(txt_DecValTotal)))
    End Sub
    Private Sub SumIncreaseValues(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_IncValPublicOffering.TextChanged, txt_IncValBonusShares.TextChanged, txt_IncValRights.TextChanged, txt_IncValPlacement.TextChanged, txt_IncValAllotment.TextChanged, txt_IncValCash.TextChanged, txt_IncValAmalgamation.TextChanged, txt_IncValOtherShares.TextChanged, txt_IncValSecurities.TextChanged, txt_IncValEmployee.TextChanged, txt_IncValOthPlacement.TextChanged, txt_IncValOthAllotment.TextChanged
        ' Value counterpart of SumIncreaseShares over the same twelve categories. Writing the
        ' total raises CalculateEndingValue.
        txt_IncValTotal.Text = Common.NumberFormat(Val(CmpD(txt_IncValPublicOffering)) + Val(CmpD(txt_IncValBonusShares)) + Val(CmpD(txt_IncValRights)) + Val(CmpD(txt_IncValPlacement)) + Val(CmpD(txt_IncValAllotment)) + Val(CmpD(txt_IncValCash)) + Val(CmpD(txt_IncValAmalgamation)) + Val(CmpD(txt_IncValOtherShares)) + Val(CmpD(txt_IncValSecurities)) + Val(CmpD(txt_IncValOthPlacement)) + Val(CmpD(txt_IncValOthAllotment)) + Val(CmpD(txt_IncValEmployee)))


    End Sub
    Private Sub SumDecreaseValues(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_DecValRedeemed.TextChanged, txt_DecValBoughtBack.TextChanged, txt_DecValOtherShares.TextChanged
        ' The three decrease values feed txt_DecValTotal, which raises CalculateEndingValue.
        txt_DecValTotal.Text = Common.NumberFormat(Val(CmpD(txt_DecValRedeemed)) + Val(CmpD(txt_DecValBoughtBack)) + Val(CmpD(txt_DecValOtherShares)))
    End Sub
    Private Sub CloseForm(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Close.Click
        Me.Close()
    End Sub
    Private Sub CalculateShareDifference(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_numofcurrshare.TextChanged, txt_NumEnding.TextChanged
        ' Subtracts the computed ending from the current-year share count. The result is zero when
        ' the two agree, and negative when the ending is larger; for example, 1,000 - 1,150 gives
        ' -150.
        txt_diffnumshare.Text = Common.NumberFormat(Val(CmpD(txt_numofcurrshare)) - Val(CmpD(txt_NumEnding)))
    End Sub
    Private Sub CalculateValueDifference(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_valueofsharecurryaer.TextChanged, txt_ValEnding.TextChanged
        ' Same difference for values. For example, 5,500 - 5,500 gives 0.
        txt_diffofvalue.Text = Common.NumberFormat(Val(CmpD(txt_valueofsharecurryaer)) - Val(CmpD(txt_ValEnding)))
    End Sub
    ''' <summary>
    ''' Resets the boxes and hides the groups. The year list is then refilled from the FormSettings
    ''' rows for this type's worksheet id before LoadMainData and LoadSummaryData run.
    ''' </summary>
    Private Sub RefreshTotals(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_ClearAll.Click
        ClearTextBoxes()
        GroupBox1.Visible = False
        GroupBox2.Visible = False
        GroupBox3.Visible = False
        Common.FillCombo(cmb_Year, gCon, "FormSettings", "Field0", "Field2", "WorksheetID='" & "50_13UserNotes" & "_" & Trim(cmb_Type.ItemData) & "_" & "'")
        LoadMainData()
        LoadSummaryData()
    End Sub
End Class
