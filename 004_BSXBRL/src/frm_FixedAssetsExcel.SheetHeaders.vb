' Fills spreadsheet controls with captions, column widths, styling and per-row formulas, and sends
' computed fixed-asset totals to a remote server. Button3Click takes row numbers from
' FixedAssetData, looks up amounts for those rows in ReportData and TemplateData, and sends four
' statements through _remoteServer, judging each by its return value and AppSettings.LastMessage.
' BuildTemplateSheet lays out Excel_AI and then calls FormatRowHeaders, so the row formulas are
' written after the header styling. WriteSheetHeaders and WriteAssetRows do the same kind of work
' on ExcelObj, and WriteAssetRows also writes captions on AxSpreadsheet1. The data sets, the
' spreadsheet objects and AppSettings are state shared with the rest of the form.
Imports RemoteClass.RemoteServer
Imports RemoteClass.GlobalClass
Imports Microsoft.VisualBasic
Imports BrasatiaDownload.sysFile
Imports App
Imports App.ManifestKeyHolder
Imports App.ManifestDataHolder

Partial Public Class frm_FixedAssetsExcel
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Reads six row numbers from FixedAssetData and looks up amounts for them in ReportData and
    ''' TemplateData. It then sends four updates in a fixed order. Any exception skips all remaining
    ''' updates and shows the exception message.
    ''' </summary>
    Private Sub Button3Click()
        Try

            ' Val gives 0 for text that does not start with a number, so such a cell becomes row 0
            ' instead of failing. A Select with no matching row throws on indexing, and the Catch
            ' then shows the message and ends the method.
            Dim dscount As Integer = CInt(Val(FixedAssetData.Tables(GetInt(285504)).Select(GetString2(42329))(GetInt(285508)).Item(GetString2(26016))))
            Dim dadd As Integer = CInt(Val(FixedAssetData.Tables(GetInt(285512)).Select(GetString2(42505))(GetInt(285516)).Item(GetString2(26016))))
            Dim dareval As Integer = CInt(Val(FixedAssetData.Tables(GetInt(285520)).Select(GetString2(42628))(GetInt(285524)).Item(GetString2(26016))))
            Dim dsbal As Integer = CInt(Val(FixedAssetData.Tables(GetInt(285528)).Select(GetString2(42782))(GetInt(285532)).Item(GetString2(26016))))
            Dim dascount As Integer = CInt(Val(FixedAssetData.Tables(GetInt(285536)).Select(GetString2(42946))(GetInt(285540)).Item(GetString2(26016))))
            Dim dapr As Integer = CInt(Val(FixedAssetData.Tables(GetInt(285544)).Select(GetString2(43057))(GetInt(285548)).Item(GetString2(26016))))


            Dim dabal As Double = GetConstant(285552)
            Dim dareb As Double = GetConstant(285560)
            Dim draddinv As Double = GetConstant(285568)
            Dim dashort As Double = GetConstant(285576)
            Dim dadel As Double = GetConstant(285584)
            Dim drtran As Double = GetConstant(285592)


            ' Each lookup counts the matches before it indexes the first one, so a missing row
            ' falls back to a constant and does not throw into the Catch. The filter is made by
            ' appending the row number to a fixed expression. Row dadd feeds dabal here and
            ' draddinv from TemplateData further down.
            If ReportData.Tables(GetInt(285600)).Select(GetString2(43199) & dadd).Length > GetInt(285604) Then
                ' Cell text passes through SessionState.Clean before ParseAmount, and only the
                ' first matching row is read. Any further rows with the same number are ignored.
                dabal = ParseAmount(SessionState.Clean(ReportData.Tables(GetInt(285608)).Select(GetString2(43199) & dadd)(GetInt(285612)).Item(GetString2(43218))))
            Else
                dabal = GetConstant(285616)
            End If

            ' Row dareval is read twice, here from ReportData for dareb and again from
            ' TemplateData for dashort.
            If ReportData.Tables(GetInt(285624)).Select(GetString2(43199) & dareval).Length > GetInt(285628) Then
                dareb = ParseAmount(SessionState.Clean(ReportData.Tables(GetInt(285632)).Select(GetString2(43199) & dareval)(GetInt(285636)).Item(GetString2(43218))))
            Else
                dareb = GetConstant(285640)
            End If

            ' dascount and dapr give dadel and drtran, which are summed only for the first update,
            ' the one sent to row dsbal.
            If ReportData.Tables(GetInt(285648)).Select(GetString2(43199) & dascount).Length > GetInt(285652) Then
                dadel = ParseAmount(SessionState.Clean(ReportData.Tables(GetInt(285656)).Select(GetString2(43199) & dascount)(GetInt(285660)).Item(GetString2(43218))))
            Else
                dadel = GetConstant(285664)
            End If

            If ReportData.Tables(GetInt(285672)).Select(GetString2(43199) & dapr).Length > GetInt(285676) Then
                drtran = ParseAmount(SessionState.Clean(ReportData.Tables(GetInt(285680)).Select(GetString2(43199) & dapr)(GetInt(285684)).Item(GetString2(43218))))
            Else
                drtran = GetConstant(285688)
            End If

            If TemplateData.Tables(GetInt(285696)).Select(GetString2(43199) & dareval).Length > GetInt(285700) Then
                dashort = ParseAmount(SessionState.Clean(TemplateData.Tables(GetInt(285704)).Select(GetString2(43199) & dareval)(GetInt(285708)).Item(GetString2(43218))))
            Else
                dashort = GetConstant(285712)
            End If

            If TemplateData.Tables(GetInt(285720)).Select(GetString2(43199) & dadd).Length > GetInt(285724) Then
                draddinv = ParseAmount(SessionState.Clean(TemplateData.Tables(GetInt(285728)).Select(GetString2(43199) & dadd)(GetInt(285732)).Item(GetString2(43218))))
            Else
                draddinv = GetConstant(285736)
            End If


            ' The sum is formed first and then turned into text with the invariant culture's number
            ' format. For example, dadel 1500 and drtran 250 put 1750 into the statement for row
            ' dsbal.
            Dim dsql As String = GetString2(43233) & dsbal & GetString2(43338) & (dadel + drtran).ToString(System.Globalization.CultureInfo.InvariantCulture) & GetString2(43345)


            ' A call counts as successful only if its return equals the expected constant and
            ' LastMessage is empty afterwards. Otherwise the message is shown and the method
            ' carries on, so a failed update does not stop the updates after it.
            If Not (_remoteServer.ExecuteNonQueryNew(AppSettings.ReportSubtitle, dsql, AppSettings.LastMessage, Nothing) = GetInt(285768) And StringConverter2.AsString(AppSettings.LastMessage) = "") Then
                Dim expr As DialogResult = MessageBox.Show(AppSettings.LastMessage)
            End If


            ' This statement uses the same prefix as the first one but targets row dscount with
            ' dabal plus dareb. For example, dabal 1000 and dareb 200 give 1200.
            dsql = GetString2(43233) & dscount & GetString2(43338) & (dabal + dareb).ToString(System.Globalization.CultureInfo.InvariantCulture) & GetString2(43345)


            If Not (_remoteServer.ExecuteNonQueryNew(AppSettings.ReportSubtitle, dsql, AppSettings.LastMessage, Nothing) = GetInt(285808) And StringConverter2.AsString(AppSettings.LastMessage) = "") Then
                Dim expr As DialogResult = MessageBox.Show(AppSettings.LastMessage)
            End If

            ' This uses a second prefix for row dsbal but the same dabal plus dareb sum. In the
            ' example above, 1200 goes to row dscount under the first prefix and to row dsbal
            ' under this one.
            dsql = GetString2(43348) & dsbal & GetString2(43338) & (dabal + dareb).ToString(System.Globalization.CultureInfo.InvariantCulture) & GetString2(43345)


            If Not (_remoteServer.ExecuteNonQueryNew(AppSettings.ReportSubtitle, dsql, AppSettings.LastMessage, Nothing) = GetInt(285848) And StringConverter2.AsString(AppSettings.LastMessage) = "") Then
                Dim expr As DialogResult = MessageBox.Show(AppSettings.LastMessage)
            End If

            ' The last update pairs the second prefix with row dscount and sends the TemplateData
            ' amounts, draddinv plus dashort, not the ReportData ones.
            dsql = GetString2(43348) & dscount & GetString2(43338) & (draddinv + dashort).ToString(System.Globalization.CultureInfo.InvariantCulture) & GetString2(43345)


            If Not (_remoteServer.ExecuteNonQueryNew(AppSettings.ReportSubtitle, dsql, AppSettings.LastMessage, Nothing) = GetInt(285888) And StringConverter2.AsString(AppSettings.LastMessage) = "") Then
                Dim expr As DialogResult = MessageBox.Show(AppSettings.LastMessage)
            End If
        Catch ex As Exception
            ' Updates already sent before the exception stay as they are, because nothing in this
            ' method undoes them.
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Has no Try, so an exception from any Excel_AI call here or in FormatRowHeaders goes up to
    ''' the caller.
    ''' </summary>
    Private Sub BuildTemplateSheet()

        ' Only D1 and E1 get literal text. The other four captions go through
        ' UpperCaseConverter.ReadValue, which WriteSheetHeaders does not use.
        Excel_AI.ActiveSheet.Range("D" & 1).Value = "العام الحالي"
        Excel_AI.ActiveSheet.Range("E" & 1).Value = "عام المقارنة"
        Excel_AI.ActiveSheet.Range(GetString2(43513) & GetInt(285912)).Value = UpperCaseConverter.ReadValue(GetString2(43516))
        Excel_AI.ActiveSheet.Range(GetString2(3179) & GetInt(285916)).Value = UpperCaseConverter.ReadValue(GetString2(43577))
        Excel_AI.ActiveSheet.Range(GetString2(43634) & GetInt(285920)).Value = UpperCaseConverter.ReadValue(GetString2(43637))
        Excel_AI.ActiveSheet.Range(GetString2(43682) & GetInt(285924)).Value = UpperCaseConverter.ReadValue(GetString2(69075))

        ' CallByName sets a named property on each column in the loop through late binding, with
        ' CallType.Let, and gives every column the same constant value.
        For dcol As Integer = GetInt(285928) To GetInt(285956) Step GetInt(285952)
            CallByName(Excel_AI.ActiveSheet.Columns(dcol), GetString2(43724), CallType.Let, GetInt(285940))
        Next

        ' All seven styling lines work on the same range, which is made again for each property.
        Excel_AI.ActiveSheet.Range(GetString2(43747), GetString2(43752)).Interior.Color = GetString2(43757)
        Excel_AI.ActiveSheet.Range(GetString2(43747), GetString2(43752)).Font.Color = GetString2(43772)
        Excel_AI.ActiveSheet.Range(GetString2(43747), GetString2(43752)).Font.Size = GetConstant(285960)
        Excel_AI.ActiveSheet.Range(GetString2(43747), GetString2(43752)).Font.Name = GetString2(25327)
        Excel_AI.ActiveSheet.Range(GetString2(43747), GetString2(43752)).RowHeight = GetConstant(285968)
        Excel_AI.ActiveSheet.Range(GetString2(43747), GetString2(43752)).Borders.Color = RGB(GetInt(285976), GetInt(285980), GetInt(285984))
        Excel_AI.ActiveSheet.Range(GetString2(43747), GetString2(43752)).Cells.VerticalAlignment = CType(GetInt(285988), OWC11.XlVAlign)

        ' Each window option turns a constant into a Boolean by comparing it with zero, so any
        ' nonzero constant switches the option on.
        Excel_AI.ActiveWindow.DisplayGridlines = GetInt(285992) <> 0
        Excel_AI.ActiveWindow.DisplayColumnHeadings = GetInt(285996) <> 0
        Excel_AI.ActiveWindow.FreezePanes = GetInt(286000) <> 0

        ' FormatRowHeaders writes to whatever sheet is active, so Excel_AI's active sheet must not
        ' change between the styling above and this call.
        FormatRowHeaders()
    End Sub

    Private Sub FormatRowHeaders()
        ' The formula is made from fixed pieces with the row number put into three places, so for
        ' dii = 5 the number 5 appears at each of those three places in that row's formula.
        For dii As Integer = GetInt(286004) To GetInt(286040) Step GetInt(286036)
            Excel_AI.ActiveSheet.Range(GetString2(43682) & dii).Formula = GetString2(44177) & dii & GetString2(44182) & dii & GetString2(43792) & dii
            ' The font colour is set row by row inside the same loop, so only the rows the loop
            ' visits get it.
            Excel_AI.ActiveSheet.Range(GetString2(43682) & dii).Font.Color = GetString2(43797)
        Next dii
    End Sub

    ''' <summary>
    ''' Writes captions and styling for ExcelObj. An exception skips the remaining captions and all
    ''' styling and shows the exception message.
    ''' </summary>
    Private Sub WriteSheetHeaders()
        Try
            ' Rows come from constants and captions are used as GetString2 returns them. Unlike
            ' BuildTemplateSheet, none of them go through UpperCaseConverter.
            ExcelObj.ActiveSheet.Range("D" & GetInt(286044)).Value = "العام الحالي"
            ExcelObj.ActiveSheet.Range("E" & GetInt(286048)).Value = GetString2(61739)
            ExcelObj.ActiveSheet.Range(GetString2(43513) & GetInt(286052)).Value = GetString2(41787)
            ExcelObj.ActiveSheet.Range(GetString2(3179) & GetInt(286056)).Value = GetString2(41287)
            ExcelObj.ActiveSheet.Range(GetString2(43634) & GetInt(286060)).Value = GetString2(40405)
            ExcelObj.ActiveSheet.Range(GetString2(43682) & GetInt(286064)).Value = GetString2(41629)
            ExcelObj.ActiveSheet.Range(GetString2(44524) & GetInt(286068)).Value = GetString2(61831)
            ExcelObj.ActiveSheet.Range(GetString2(44527) & GetInt(286072)).Value = GetString2(61892)
            ExcelObj.ActiveSheet.Range(GetString2(3176) & GetInt(286076)).Value = GetString2(41062)
            ExcelObj.ActiveSheet.Range(GetString2(44530) & GetInt(286080)).Value = GetString2(414465)
            ExcelObj.ActiveSheet.Range(GetString2(44533) & GetInt(286084)).Value = GetString2(41451)
            ExcelObj.ActiveSheet.Range(GetString2(44536) & GetInt(286088)).Value = GetString2(44129)
            ExcelObj.ActiveSheet.Range(GetString2(44174) & GetInt(286092)).Value = GetString2(61943)
            ExcelObj.ActiveSheet.Range(GetString2(44539) & GetInt(286096)).Value = GetString2(40857)
            ExcelObj.ActiveSheet.Range(GetString2(44542) & GetInt(286100)).Value = GetString2(43836)
            ' WrapText is set on the whole column that holds the last caption, not just on that
            ' one cell.
            ExcelObj.ActiveSheet.Range(GetString2(44542) & GetInt(286104)).EntireColumn.WrapText = GetInt(286108) <> 0

            ' The styled range starts at the same cell text as in BuildTemplateSheet but ends at a
            ' different one, so the two sheets may style spans of different size.
            ExcelObj.ActiveSheet.Range(GetString2(43747), GetString2(414564)).Interior.Color = GetString2(43757)
            ExcelObj.ActiveSheet.Range(GetString2(43747), GetString2(414564)).Font.Color = GetString2(43772)
            ExcelObj.ActiveSheet.Range(GetString2(43747), GetString2(414564)).Font.Size = GetConstant(286112)
            ExcelObj.ActiveSheet.Range(GetString2(43747), GetString2(414564)).Font.Name = GetString2(25327)
            ExcelObj.ActiveSheet.Range(GetString2(43747), GetString2(414564)).RowHeight = GetConstant(286120)
            ExcelObj.ActiveSheet.Range(GetString2(43747), GetString2(414564)).Borders.Color = RGB(GetInt(286128), GetInt(286132), GetInt(286136))
            ExcelObj.ActiveSheet.Range(GetString2(43747), GetString2(414564)).Cells.VerticalAlignment = CType(GetInt(286140), OWC11.XlVAlign)
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Writes four formulas per row on ExcelObj and then four captions on AxSpreadsheet1, which is
    ''' a different control. The first formula follows the same pattern as FormatRowHeaders.
    ''' </summary>
    Private Sub WriteAssetRows(Optional dis As Integer = 1)
        Try
            For dii As Integer = GetInt(286144) To GetInt(286272) Step GetInt(286268)
                ExcelObj.ActiveSheet.Range(GetString2(43682) & dii).Formula = GetString2(44177) & dii & GetString2(44182) & dii & GetString2(43792) & dii
                ' Each formula is made by putting the row number between fixed pieces, so every
                ' row's formula text carries its own row number at each of those places.
                ExcelObj.ActiveSheet.Range(GetString2(44533) & dii).Formula = GetString2(134314) & dii & GetString2(62184) & dii & GetString2(62189) & dii & GetString2(414569) & dii
                ExcelObj.ActiveSheet.Range(GetString2(44174) & dii).Formula = GetString2(414574) & dii & GetString2(414579) & dii & GetString2(62224) & dii
                ExcelObj.ActiveSheet.Range(GetString2(44539) & dii).Formula = GetString2(44177) & dii & GetString2(62179) & dii & GetString2(62209) & dii
            Next dii

            ' If the loop throws, the Catch is reached first and none of these captions are
            ' written. The leading and trailing spaces are part of the caption text as given.
            AxSpreadsheet1.ActiveSheet.Range("D1").Formula = " Net Value"
            AxSpreadsheet1.ActiveSheet.Range("E1").Formula = " Additions"
            AxSpreadsheet1.ActiveSheet.Range("F1").Formula = "  Revaluation  "
            AxSpreadsheet1.ActiveSheet.Range("G1").Formula = "  Depr Exp for Year  "
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub
End Class
