' Saves per-index asset adjustment rows to the database and then writes the matching asset values
' into Excel sheets. SaveAssetRecords walks RowIndexes: for each index it loads a dataset through
' the remote server object, builds an INSERT into the table named by ctrl.DT_101D from the first
' matching detail row, and runs it; it then reloads LookupData with a second query. FillExcelSheet
' reads LookupData and AssetData and fills named ranges of ExcelObj, and of Excel_AI for some
' rows, one asset per column. Both methods derive TypeCurrency from WebCombo1's text the same way,
' so the rows saved and the rows shown follow the same selection. LookupData is the state the two
' methods share, so FillExcelSheet sees whatever the last loop pass of SaveAssetRecords left
' there.
Partial Public Class Frm_TangibleAsstets
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Obj is the remote server used for every query and insert in this method. Failures are
    ''' reported with message boxes; nothing is returned or rethrown to the caller.
    ''' </summary>
    Private Sub SaveAssetRecords(Obj As RemoteClass.RemoteServer)
        Dim CntQ1 As Integer

        ' Both branches below overwrite this starting value, so it never reaches the queries.
        Dim TypeCurrency As Integer = &H10
        ' طبق توضیحات مکرر سازمان ارز های مجاز هر دو گزارش 
        If WebCombo1.Text = "مجاز" Then
            TypeCurrency = Entity.ekhtesasTypes.HayatAsasi
        Else
            TypeCurrency = Entity.ekhtesasTypes.HayatMali
        End If

        Dim SQL As String = ""
        ' This first dataset is replaced on every pass at the top of the loop, so it is used only
        ' if the loop body runs no statement that reads it.
        Dim DsMaster As Data.DataSet = Entity.Ds()


        Try

            ' Any exception that escapes a row ends the whole loop through the outer Catch, which
            ' shows it. Later indexes are then neither saved nor looked up.
            For CntQ1 = 0 To RowIndexes.Count - 1
                ' The query for this index comes from ctrl.MyRep.Sheet101 with the current
                ' ReportName, so each index loads its own source rows.
                Dim qry As String = ctrl.MyRep.Sheet101(RowIndexes.Item(CntQ1), ReportName)

                ' A new dataset on each pass keeps rows loaded for an earlier index out of this
                ' index's filters.
                DsMaster = Entity.Ds()
                Obj.GetDataSet(res.ConStr, qry, res.ErrMsg, DsMaster, ReportName)


                ' Element 0 of the lookup filtered on this index is read as a number. Only a
                ' positive value lets the insert step run; otherwise the code goes straight to the
                ' lookup query below.
                Dim Meghdar As Double = ctrl.oRead.RS(dtb:=AssetData, Row:=0, field:="ROWINDEX", filter:="Rowindex=" & RowIndexes.Item(CntQ1))(0)
                If Meghdar > 0 Then

                    Dim ShNPic As String = ctrl.oRead.RS(dtb:=AssetData, Row:=0, field:="ShomarehPic", filter:="Rowindex=" & RowIndexes.Item(CntQ1))(0)
                    Dim sh101 As String = ctrl.oRead.RS(dtb:=AssetData, Row:=0, field:="Sh101", filter:="Rowindex=" & RowIndexes.Item(CntQ1))(0)

                    ' The filter from Filter_101 combines the fixed first argument, the current
                    ' index and TypeCurrency, so detail rows for the other currency type are not
                    ' picked up.
                    Dim rowDetail = ctrl.oRead.RS(dtb:=DsMaster, Row:=0, field:="table", filter:=ctrl.MyRep.Filter_101(101, RowIndexes.Item(CntQ1), TypeCurrency))

                    ' The length check is required because the next block reads element 0 of
                    ' rowDetail.
                    If rowDetail.Length > 0 Then
                        ' A failure while building or running one row's insert is shown here, and
                        ' the loop moves on to the next index.
                        Try
                            Dim Row As DataRow = rowDetail(0)
                            If ctrl.oRead.RS(dtb:=DsMaster, Row:=0, field:="table", filter:=ctrl.MyRep.Filter_101(101, RowIndexes.Item(CntQ1), TypeCurrency)).Length > 0 Then
                                ' The array has 67 slots, but only 58, 59 and 60 are filled.
                                ' String.Concat treats the unset Nothing slots as empty strings,
                                ' so the SQL is those three pieces joined in order.
                                Dim ins(66) As String
                                ' There are 46 columns: six identifying columns, then 40
                                ' adjustment columns. ShomarehPic takes Row.Item(3) and FISCALCODE
                                ' takes Row.Item(0), both in single quotes.
                                ins(58) = "Insert Into " & ctrl.DT_101D & " ( ShomarehPic, FISCALCODE, Newsconno, Newsconname, meghdarNewNew, rem, " &
                                               "ASST_OP_BEGIN_EFFECTS_ADJ," &
                                               "ASST_OP_BEGIN_FX_ADJ," &
                                               "ASST_OP_WEAR_CHNG_EST_ADJ," &
                                               "ASST_OP_WEAR_POL_CHNG_ADJ," &
                                               "ASST_OP_DEVL_ADJ," &
                                               "ASST_OP_BUY_FRGN_TRNSLATION_ADJ," &
                                               "ASST_OP_ASST_BUY_DRCT_ACQSTN_ADJ," &
                                               "ASST_OP_BUY_BIZ_CMPNT_ADJ," &
                                               "ASST_OP_CNSTRCT_PRGRS_ACQSTN_ADJ," &
                                               "ASST_OP_ASST_OTHER_CHNG_ADJ," &
                                               "ASST_OP_WEAR_DPRCTN_ASST_SALE_SLSTRNSACTION_ADJ," &
                                               "ASST_OP_WEAR_DPRCTN_ASST_OTHER_DSPSL_ADJ," &
                                               "ASST_OP_WEAR_DPRCTN_PRPRTY_LOSS_IMPRMNT_ADJ," &
                                               "ASST_OP_WEAR_DPRCTN_DSPSL_OTHER_REDUCT_ADJ," &
                                               "ASST_OP_WEAR_DPRCTN_SLS_OTHER_CHNGS_ADJ," &
                                               "ASST_OP_WOTH_DPRCTN_ASST_SALE_ADJ," &
                                               "ASST_OP_WOTH_DPRCTN_ASST_OTHER_DSPSL_ADJ," &
                                               "ASST_OP_WOTH_DPRCTN_PRPRTY_LOSS_IMPRMNT_ADJ," &
                                               "ASST_OP_WOTH_DPRCTN_DSPSL_OTHER_REDUCT_ADJ," &
                                               "ASST_OP_WOTH_DPRCTN_SLS_OTHER_CHNGS_ADJ," &
                                               "ASST_OP_INCRS_DECRS_WOTH_DPRCTN_IMPRMNT_BUILDING_ADJ," &
                                               "ASST_OP_INCRS_DECRS_WEAR_DPRCTN_IMPRMNT_BUILDING_ADJ," &
                                               "ASST_OP_INCRS_DECRS_IMPRMNT_BUILDING_ADJ," &
                                               "ASST_OP_INCRS_DECRS_WOTH_DPRCTN_IMPRMNT_OTHER_ADJ," &
                                               "ASST_OP_INCRS_DECRS_WEAR_DPRCTN_IMPRMNT_OTHER_ADJ," &
                                               "ASST_OP_INCRS_DECRS_IMPRMNT_OTHER_ADJ," &
                                               "RPT_COL_ASST_MC_FR_WRT_PRDST_ADJ," &
                                               "RPT_COL_ASST_MC_FR_WRT_PRDCST_ADJ," &
                                               "RPT_COL_ASST_BLD_FR_WRT_PRDST_ADJ," &
                                               "RPT_COL_ASST_BLD_FR_WRT_PRDCST_ADJ," &
                                               "RPT_COL_ASST_DVCS_FR_WRT_PRDST_ADJ," &
                                               "RPT_COL_ASST_DVCS_FR_WRT_PRDCST_ADJ," &
                                               "RPT_COL_ASST_IMPRMNT_LND_FR_WRT_PRDST_ADJ," &
                                               "RPT_COL_ASST_IMPRMNT_LND_FR_WRT_PRDCST_ADJ," &
                                               "RPT_COL_ASST_IMPRMNT_OTHR_ASST_FR_WRT_PRDST_ADJ," &
                                               "RPT_COL_ASST_IMPRMNT_OTHR_ASST_FR_WRT_PRDCST_ADJ," &
                                               "RPT_COL_ASST_FR_WRT_PRDST_ADJ," &
                                               "RPT_COL_ASST_FR_WRT_PRDCST_ADJ," &
                                               "RPT_COL_CNSTRCT_PRGRS_FR_WRT_PRDST_ADJ," &
                                               "RPT_COL_CNSTRCT_PRGRS_FR_WRT_PRDCST_ADJ)" &
                                               " Values (" & SqlLiteral(Row.Item(3), "'") & ","
                                ' Newsconno gets the fixed text 1. Newsconname, meghdarNewNew and
                                ' rem take ArfArray entries 0, 1 and 2 for this index. These
                                ' values and all later ones are wrapped in double-quote
                                ' characters, not single quotes.
                                ins(59) = SqlLiteral(Row.Item(0), "'") & "," & """" & "1" & """" & "," & SqlLiteral(ArfArray(RowIndexes.Item(CntQ1), 0), """") & "," & SqlLiteral(ArfArray(RowIndexes.Item(CntQ1), 1), """") & "," & SqlLiteral(ArfArray(RowIndexes.Item(CntQ1), 2), """")

                                ' Row.Item(4) through Row.Item(43) map in order onto the 40
                                ' adjustment columns, so the detail row must have at least 44
                                ' columns. Each value goes through GToEnNumber before quoting. For
                                ' example, a converted text 1500 becomes "1500", and a
                                ' single-quote character inside the text stays unchanged because
                                ' only double quotes are doubled.
                                ins(60) = "," & SqlLiteral(ctrl.oconv.GToEnNumber(Row.Item(4).ToString), """") & "," &    'ASST_OP_BEGIN_EFFECTS_ADJ
                "" & SqlLiteral(ctrl.oconv.GToEnNumber(Row.Item(5).ToString), """") & "," &                         'ASST_OP_BEGIN_FX_ADJ
                "" & SqlLiteral(ctrl.oconv.GToEnNumber(Row.Item(6).ToString), """") & "," &                         'ASST_OP_WEAR_CHNG_EST_ADJ
                "" & SqlLiteral(ctrl.oconv.GToEnNumber(Row.Item(7).ToString), """") & "," &                         'ASST_OP_WEAR_POL_CHNG_ADJ
                "" & SqlLiteral(ctrl.oconv.GToEnNumber(Row.Item(8).ToString), """") & "," &                         'ASST_OP_DEVL_ADJ
                "" & SqlLiteral(ctrl.oconv.GToEnNumber(Row.Item(9).ToString), """") & "," &  'ASST_OP_BUY_FRGN_TRNSLATION_ADJ
                "" & SqlLiteral(ctrl.oconv.GToEnNumber(Row.Item(10).ToString), """") & "," &                       'ASST_OP_ASST_BUY_DRCT_ACQSTN_ADJ
                "" & SqlLiteral(ctrl.oconv.GToEnNumber(Row.Item(11).ToString), """") & "," &                       'ASST_OP_BUY_BIZ_CMPNT_ADJ
                "" & SqlLiteral(ctrl.oconv.GToEnNumber(Row.Item(12).ToString), """") & "," &                       'ASST_OP_CNSTRCT_PRGRS_ACQSTN_ADJ
                      "" & SqlLiteral(ctrl.oconv.GToEnNumber(Row.Item(13).ToString), """") & "," &                       'ASST_OP_ASST_OTHER_CHNG_ADJ
                "" & SqlLiteral(ctrl.oconv.GToEnNumber(Row.Item(14).ToString), """") & "," &                                 'ASST_OP_WEAR_DPRCTN_ASST_SALE_SLSTRNSACTION_ADJ
                "" & SqlLiteral(ctrl.oconv.GToEnNumber(Row.Item(15).ToString), """") & "," &                                'ASST_OP_WEAR_DPRCTN_ASST_OTHER_DSPSL_ADJ
                "" & SqlLiteral(ctrl.oconv.GToEnNumber(Row.Item(16).ToString), """") & "," &                                'ASST_OP_WEAR_DPRCTN_PRPRTY_LOSS_IMPRMNT_ADJ
                "" & SqlLiteral(ctrl.oconv.GToEnNumber(Row.Item(17).ToString), """") & "," &                                 'ASST_OP_WEAR_DPRCTN_DSPSL_OTHER_REDUCT_ADJ
                "" & SqlLiteral(ctrl.oconv.GToEnNumber(Row.Item(18).ToString), """") & "," &                                 'ASST_OP_WEAR_DPRCTN_SLS_OTHER_CHNGS_ADJ
                "" & SqlLiteral(ctrl.oconv.GToEnNumber(Row.Item(19).ToString), """") & "," &                              'ASST_OP_WOTH_DPRCTN_ASST_SALE_ADJ
                "" & SqlLiteral(ctrl.oconv.GToEnNumber(Row.Item(20).ToString), """") & "," &                               'ASST_OP_WOTH_DPRCTN_ASST_OTHER_DSPSL_ADJ
                "" & SqlLiteral(ctrl.oconv.GToEnNumber(Row.Item(21).ToString), """") & "," &                               'ASST_OP_WOTH_DPRCTN_PRPRTY_LOSS_IMPRMNT_ADJ
                "" & SqlLiteral(ctrl.oconv.GToEnNumber(Row.Item(22).ToString), """") & "," &                               'ASST_OP_WOTH_DPRCTN_DSPSL_OTHER_REDUCT_ADJ
                "" & SqlLiteral(ctrl.oconv.GToEnNumber(Row.Item(23).ToString), """") & "," &                               'ASST_OP_WOTH_DPRCTN_SLS_OTHER_CHNGS_ADJ
                "" & SqlLiteral(ctrl.oconv.GToEnNumber(Row.Item(24).ToString), """") & "," &                       'ASST_OP_INCRS_DECRS_WOTH_DPRCTN_IMPRMNT_BUILDING_ADJ
                "" & SqlLiteral(ctrl.oconv.GToEnNumber(Row.Item(25).ToString), """") & "," &                             'ASST_OP_INCRS_DECRS_WEAR_DPRCTN_IMPRMNT_BUILDING_ADJ
                "" & SqlLiteral(ctrl.oconv.GToEnNumber(Row.Item(26).ToString), """") & "," &                             'ASST_OP_INCRS_DECRS_IMPRMNT_BUILDING_ADJ
                           "" & SqlLiteral(ctrl.oconv.GToEnNumber(Row.Item(27).ToString), """") & "," &                     'ASST_OP_INCRS_DECRS_WOTH_DPRCTN_IMPRMNT_OTHER_ADJ
                           "" & SqlLiteral(ctrl.oconv.GToEnNumber(Row.Item(28).ToString), """") & "," &                     'ASST_OP_INCRS_DECRS_WEAR_DPRCTN_IMPRMNT_OTHER_ADJ
                           "" & SqlLiteral(ctrl.oconv.GToEnNumber(Row.Item(29).ToString), """") & "," &                     'ASST_OP_INCRS_DECRS_IMPRMNT_OTHER_ADJ
                           "" & SqlLiteral(ctrl.oconv.GToEnNumber(Row.Item(30).ToString), """") & "," &                  'RPT_COL_ASST_MC_FR_WRT_PRDST_ADJ
                           "" & SqlLiteral(ctrl.oconv.GToEnNumber(Row.Item(31).ToString), """") & "," &                    'RPT_COL_ASST_MC_FR_WRT_PRDCST_ADJ
                           "" & SqlLiteral(ctrl.oconv.GToEnNumber(Row.Item(32).ToString), """") & "," &    'RPT_COL_ASST_BLD_FR_WRT_PRDST_ADJ
                             "" & SqlLiteral(ctrl.oconv.GToEnNumber(Row.Item(33).ToString), """") & "," &                'RPT_COL_ASST_BLD_FR_WRT_PRDCST_ADJ
                             "" & SqlLiteral(ctrl.oconv.GToEnNumber(Row.Item(34).ToString), """") & "," &                 'RPT_COL_ASST_DVCS_FR_WRT_PRDST_ADJ
                             "" & SqlLiteral(ctrl.oconv.GToEnNumber(Row.Item(35).ToString), """") & "," &                 'RPT_COL_ASST_DVCS_FR_WRT_PRDCST_ADJ
                             "" & SqlLiteral(ctrl.oconv.GToEnNumber(Row.Item(36).ToString), """") & "," &                        'RPT_COL_ASST_IMPRMNT_LND_FR_WRT_PRDST_ADJ
                             "" & SqlLiteral(ctrl.oconv.GToEnNumber(Row.Item(37).ToString), """") & "," &                        'RPT_COL_ASST_IMPRMNT_LND_FR_WRT_PRDCST_ADJ
                             "" & SqlLiteral(ctrl.oconv.GToEnNumber(Row.Item(38).ToString), """") & "," &                        'RPT_COL_ASST_IMPRMNT_OTHR_ASST_FR_WRT_PRDST_ADJ
                             "" & SqlLiteral(ctrl.oconv.GToEnNumber(Row.Item(39).ToString), """") & "," &                        'RPT_COL_ASST_IMPRMNT_OTHR_ASST_FR_WRT_PRDCST_ADJ
                             "" & SqlLiteral(ctrl.oconv.GToEnNumber(Row.Item(40).ToString), """") & "," &                        'RPT_COL_ASST_FR_WRT_PRDST_ADJ
                             "" & SqlLiteral(ctrl.oconv.GToEnNumber(Row.Item(41).ToString), """") & "," &                        'RPT_COL_ASST_FR_WRT_PRDCST_ADJ
                             "" & SqlLiteral(ctrl.oconv.GToEnNumber(Row.Item(42).ToString), """") & "," &                      'RPT_COL_CNSTRCT_PRGRS_FR_WRT_PRDST_ADJ
                             "" & SqlLiteral(ctrl.oconv.GToEnNumber(Row.Item(43).ToString), """") & ")"                        'RPT_COL_CNSTRCT_PRGRS_FR_WRT_PRDCST_ADJ

                                ' With the unset slots counting as empty, SQL is exactly the
                                ' column list followed by the value list from slots 59 and 60.
                                SQL = String.Concat(ins)

                                ' The same filter is checked again before the insert runs; when it
                                ' matches nothing, the built SQL is dropped without being run.
                                If ctrl.oRead.RS(dtb:=DsMaster, Row:=0, field:="Table", filter:=ctrl.MyRep.Filter_101(101, RowIndexes.Item(CntQ1), TypeCurrency)).Length > 0 Then

                                    ' The returned value goes into a local named ErrMsg, which is
                                    ' a different variable from res.ErrMsg passed as the error
                                    ' argument.
                                    Dim ErrMsg = Obj.ExecuteNonQueryNew(res.ConStr, SQL, res.ErrMsg, Nothing)

                                    ' The returned value, passed through ConNullRowToZero with an
                                    ' empty default, is compared with zero. When IsTrue does not
                                    ' report that comparison as true, the message shown is
                                    ' res.ErrMsg, not the returned value.
                                    If Not ctrl.oconv.IsTrue(ctrl.oconv.ConNullRowToZero(ErrMsg, "") = 0) Then
                                        Dim ERR = MessageBox.Show(res.ErrMsg)
                                    End If
                                End If
                            End If

                        Catch ex As Exception
                            MessageBox.Show(ex.Message)
                        End Try
                    End If

                End If
                ' This query runs for every index, even when the save step above was skipped,
                ' because it sits outside the If blocks.
                Dim q2 = ctrl.MyRep.Sheet101_SARGHOFLI_NEW_101D(RowIndexes.Item(CntQ1), ReportName, TypeCurrency)

                ' LookupData is replaced on each pass, so after the loop it holds only the result
                ' for the last index reached. FillExcelSheet reads that result.
                LookupData = Entity.Ds()

                Obj.GetDataSet(res.ConStr, q2, res.ErrMsg, LookupData, ReportName)


            Next

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Returns the text with every % and _ character removed; for example, a%b_c gives abc. Visual
    ''' Basic treats Nothing as equal to an empty string, so Nothing also returns an empty string.
    ''' </summary>
    Function FILTER_Part(ByVal OldString As String) As String
        If OldString = "" Then
            Return ""
        Else
            FILTER_Part = Replace(Replace(OldString, "%", ""), "_", "")
        End If

    End Function

    ''' <summary>
    ''' Converts the value to text and wraps it in the delimiter, doubling any delimiter inside it.
    ''' For example, it's with a single quote gives 'it''s'. Convert.ToString gives an empty string
    ''' for Nothing and DBNull, so those become two bare delimiters. Numbers are formatted with the
    ''' current culture.
    ''' </summary>
    Private Shared Function SqlLiteral(ByVal value As Object, ByVal delimiter As String) As String
        Dim text As String = Convert.ToString(value)
        Return delimiter & text.Replace(delimiter, delimiter & delimiter) & delimiter
    End Function


    ''' <summary>
    ''' Columns B:AB of ExcelObj are hidden before anything is written. An exception outside the
    ''' inner Try ends the method, so ApplyCellFormatting is then skipped and the error reaches the
    ''' caller.
    ''' </summary>
    Private Sub FillExcelSheet()
        ctrl.Excel.RangeHide(ExcelObj, "B:AB", True)

        ' The counter is passed through ctrl.FRG.ED for every cell write and goes up by one per
        ' lookup row. The first row uses 51, the second 52, and so on.
        Dim EncodeCnt As Integer = 51 ' ستوني که انتهاي ام اسم دارايي هاست بايد با توجه به آن تنظيم شود
        ' As in SaveAssetRecords, both branches overwrite this starting value.
        Dim TypeCurrency As Integer = 16
        ' طبق توضیحات مکرر سازمان ارز های مجاز هر دو گزارش 
        If WebCombo1.Text = "مجاز" Then
            TypeCurrency = Entity.ekhtesasTypes.HayatAsasi
        Else
            TypeCurrency = Entity.ekhtesasTypes.HayatMali
        End If

        ' Only LookupData rows whose Type_ME equals the selected TypeCurrency are placed in the
        ' sheet.
        Dim Filter As String = " Type_ME= " & TypeCurrency
        ' When no row matches, the loop is skipped; the columns stay hidden and only the
        ' formatting call runs.
        Dim DT() As DataRow = ctrl.oRead.RS(LookupData, 0, "table", Filter)
        For xxt As Integer = 0 To DT.Length - 1
            Dim DroWC As DataRow = DT(xxt)


            ' The identifying cells come straight from the lookup row; the values after them are
            ' read from AssetData by this row's picture number.
            ctrl.Excel.XlSetPosition(ctrl.Excel.Range(ExcelObj, "PIC_UID", ctrl.FRG.ED(EncodeCnt)), DroWC.Item("SHOMAREH_PIC"))
            ctrl.Excel.XlSetPosition(ctrl.Excel.Range(ExcelObj, "Row_nemad", ctrl.FRG.ED(EncodeCnt)), DroWC.Item("Nemaad"))
            ctrl.Excel.XlSetPosition(ctrl.Excel.Range(ExcelObj, "col_newCode", ctrl.FRG.ED(EncodeCnt)), DroWC.Item("NewsConCode"))

            ' Each AssetData read uses an unquoted ShomarehPic filter built from SHOMAREH_PIC and
            ' takes element 0 of the result. These writes sit outside the Try below, so a failure
            ' here ends the whole method.
            ctrl.Excel.XlSetPosition(ctrl.Excel.Range(ExcelObj, "Col_noe_makan", ctrl.FRG.ED(EncodeCnt)), ctrl.oRead.RS_SINGLE(AssetData, "ShomarehPic=" & DroWC.Item("SHOMAREH_PIC"), "Noe_Makan").Item(0))
            ctrl.Excel.XlSetPosition(ctrl.Excel.Range(ExcelObj, "Col_sabet", ctrl.FRG.ED(EncodeCnt)), ctrl.oRead.RS_SINGLE(AssetData, "ShomarehPic=" & DroWC.Item("SHOMAREH_PIC"), "Sabet").Item(0))
            ctrl.Excel.XlSetPosition(ctrl.Excel.Range(ExcelObj, "Col_keshavarzi", ctrl.FRG.ED(EncodeCnt)), ctrl.oRead.RS_SINGLE(AssetData, "ShomarehPic=" & DroWC.Item("SHOMAREH_PIC"), "Sarmaye_keshavarzi").Item(0))

            ctrl.Excel.XlSetPosition(ctrl.Excel.Range(ExcelObj, "Col_khadamat", ctrl.FRG.ED(EncodeCnt)), ctrl.oRead.RS_SINGLE(AssetData, "ShomarehPic=" & DroWC.Item("SHOMAREH_PIC"), "khadamat").Item(0))
            ctrl.Excel.XlSetPosition(ctrl.Excel.Range(ExcelObj, "Col_mavad_moadan", ctrl.FRG.ED(EncodeCnt)), ctrl.oRead.RS_SINGLE(AssetData, "ShomarehPic=" & DroWC.Item("SHOMAREH_PIC"), "mavad_moadan").Item(0))
            ctrl.Excel.XlSetPosition(ctrl.Excel.Range(ExcelObj, "Col_Mavad_Navuf", ctrl.FRG.ED(EncodeCnt)), ctrl.oRead.RS_SINGLE(AssetData, "ShomarehPic=" & DroWC.Item("SHOMAREH_PIC"), "Mavad_Navuf").Item(0))
            ctrl.Excel.XlSetPosition(ctrl.Excel.Range(ExcelObj, "Col_kala_seri", ctrl.FRG.ED(EncodeCnt)), ctrl.oRead.RS_SINGLE(AssetData, "ShomarehPic=" & DroWC.Item("SHOMAREH_PIC"), "kala_seri").Item(0))
            ctrl.Excel.XlSetPosition(ctrl.Excel.Range(ExcelObj, "Col_Moratab_nashode", ctrl.FRG.ED(EncodeCnt)), ctrl.oRead.RS_SINGLE(AssetData, "ShomarehPic=" & DroWC.Item("SHOMAREH_PIC"), "Moratab_nashode").Item(0))
            ctrl.Excel.XlSetPosition(ctrl.Excel.Range(ExcelObj, "Col_Manafe_Eghtesadi", ctrl.FRG.ED(EncodeCnt)), ctrl.oRead.RS_SINGLE(AssetData, "ShomarehPic=" & DroWC.Item("SHOMAREH_PIC"), "Manafe_Eghtesadi").Item(0))
            ctrl.Excel.XlSetPosition(ctrl.Excel.Range(ExcelObj, "Col_Eghdam", ctrl.FRG.ED(EncodeCnt)), ctrl.oRead.RS_SINGLE(AssetData, "ShomarehPic=" & DroWC.Item("SHOMAREH_PIC"), "Eghdam").Item(0))
            ctrl.Excel.XlSetPosition(ctrl.Excel.Range(ExcelObj, "Col_other", ctrl.FRG.ED(EncodeCnt)), ctrl.oRead.RS_SINGLE(AssetData, "ShomarehPic=" & DroWC.Item("SHOMAREH_PIC"), "other").Item(0))
            ' The Arzaneh value goes through CStr before ComputeAdjustedValue, and CStr throws on
            ' DBNull. Because this line is outside the Try, such a value would end the fill.
            ctrl.Excel.XlSetPosition(ctrl.Excel.Range(ExcelObj, "Col_Arzaneh", ctrl.FRG.ED(EncodeCnt)), ComputeAdjustedValue(CStr(ctrl.oRead.RS_SINGLE(AssetData, "ShomarehPic=" & DroWC.Item("SHOMAREH_PIC"), "Arzaneh").Item(0))))


            ' This value comes from LookupData, the same source as the lookup row, rather than
            ' from AssetData.
            ctrl.Excel.XlSetPosition(ctrl.Excel.Range(ExcelObj, "Col_UseIncome", ctrl.FRG.ED(EncodeCnt)), ctrl.oRead.RS_SINGLE(LookupData, "table", " ShomarehPic= " & DroWC.Item("SHOMAREH_PIC"), "Number_Year")(0))

            ' Errors in this block are swallowed. The row still counts toward EncodeCnt, which is
            ' incremented after End Try, so later assets keep their columns in both sheets.
            Try
                ' The Noe_Makan value and ctrl.mRs101(23) go to IsTrue, and the result is compared
                ' with ctrl.mRs101(23). Only when they differ does the row also go to Excel_AI.
                If Not (ctrl.oconv.IsTrue(ctrl.oRead.RS_SINGLE(AssetData, "ShomarehPic=" & DroWC.Item("SHOMAREH_PIC"), "Noe_Makan").Item(0), ctrl.mRs101(23)) = ctrl.mRs101(23)) Then


                    ' Excel_AI uses the same EncodeCnt column as ExcelObj, so an asset lines up
                    ' across both sheets, and rows that skip this block leave that column empty in
                    ' Excel_AI.
                    ctrl.Excel.XlSetPosition(ctrl.Excel.Range(Excel_AI, "PIC_UID", ctrl.FRG.ED(EncodeCnt)), DroWC.Item("SHOMAREH_PIC"))
                    ctrl.Excel.XlSetPosition(ctrl.Excel.Range(Excel_AI, "Row_nemad", ctrl.FRG.ED(EncodeCnt)), DroWC.Item("Nemaad"))
                    ctrl.Excel.XlSetPosition(ctrl.Excel.Range(Excel_AI, "col_newCode", ctrl.FRG.ED(EncodeCnt)), DroWC.Item("NewsConCode"))


                    ' These three values go through CStr and ComputeAdjustedValue like Arzaneh,
                    ' but a failure here is caught by the Try.
                    ctrl.Excel.XlSetPosition(ctrl.Excel.Range(Excel_AI, "Col_moavaghat", ctrl.FRG.ED(EncodeCnt)), ComputeAdjustedValue(CStr(ctrl.oRead.RS_SINGLE(AssetData, "ShomarehPic=" & DroWC.Item("SHOMAREH_PIC"), "MOAVAGHAT").Item(0))))
                    ctrl.Excel.XlSetPosition(ctrl.Excel.Range(Excel_AI, "Col_Naghlieh", ctrl.FRG.ED(EncodeCnt)), ComputeAdjustedValue(CStr(ctrl.oRead.RS_SINGLE(AssetData, "ShomarehPic=" & DroWC.Item("SHOMAREH_PIC"), "Naghlieh").Item(0))))
                    ctrl.Excel.XlSetPosition(ctrl.Excel.Range(Excel_AI, "Col_Sayer", ctrl.FRG.ED(EncodeCnt)), ComputeAdjustedValue(CStr(ctrl.oRead.RS_SINGLE(AssetData, "ShomarehPic=" & DroWC.Item("SHOMAREH_PIC"), "Sayer").Item(0))))
                    ' The box is set once any row reaches this point; this method never clears it.
                    AiCheckBox.Checked = True

                End If
            Catch ex As Exception
            End Try
            EncodeCnt += 1
        Next
        ' Formatting is applied once, after every lookup row has been written.
        ApplyCellFormatting()

    End Sub

End Class
