' A form that hosts a spreadsheet control (ExcelObj) and works on its active sheet in three ways.
' It checks rows 3640–3670, where a cell that fails IsValidCodeList gets a red font. It sums
' columns over rows 3536–3540 into a two-column grid of labels, which LayoutFormLabels positions
' and RefreshLabelValues fills. On load it maximizes the window, binds two group boxes to ranges
' and picks FilePath before InitializeFormData runs. Each selection change recomputes the label
' totals and branches on Sys_CheBan for the active cell, toggling a sheet flag, drawing a chart or
' writing asset rows.
Partial Public Class frm_FixedAssetsExcel
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Only rows whose column A text is longer than 7 characters are checked; an empty cell gives
    ''' Len 0 and is skipped. Columns B and C are named directly, and the other columns come from
    ''' GetString2 lookups. After a checked row, i is also raised by a looked-up amount before Next
    ''' adds its step, so that many following rows are skipped. For example, if the lookup gives 1,
    ''' a checked row 3640 makes 3642 the next row tested.
    ''' </summary>
    Private Sub HighlightFilledAssetCells(ByVal sender As Object, ByVal e As EventArgs) Handles Button1.Click
        Dim i As Integer
        For i = 3640 To 3670
            If Len(CStr(ExcelObj.ActiveSheet.Range("A" & i).Value)) > 7 Then
                If Not IsValidCodeList(CStr(ExcelObj.ActiveSheet.Range("B" & i).Value)) Then SetFontColor(ExcelObj.ActiveSheet.Range("B" & i))
                If Not IsValidCodeList(CStr(ExcelObj.ActiveSheet.Range("C" & i).Value)) Then SetFontColor(ExcelObj.ActiveSheet.Range("C" & i))
                If Not IsValidCodeList(CStr(ExcelObj.ActiveSheet.Range(AppHelpers.ManifestDataHolder.GetString2(3179) & i).Value)) Then SetFontColor(ExcelObj.ActiveSheet.Range(AppHelpers.ManifestDataHolder.GetString2(3179) & i))
                If Not IsValidCodeList(CStr(ExcelObj.ActiveSheet.Range(AppHelpers.ManifestDataHolder.GetString2(43634) & i).Value)) Then SetFontColor(ExcelObj.ActiveSheet.Range(AppHelpers.ManifestDataHolder.GetString2(43634) & i))
                If Not IsValidCodeList(CStr(ExcelObj.ActiveSheet.Range(AppHelpers.ManifestDataHolder.GetString2(43682) & i).Value)) Then SetFontColor(ExcelObj.ActiveSheet.Range(AppHelpers.ManifestDataHolder.GetString2(43682) & i))
                If Not IsValidCodeList(CStr(ExcelObj.ActiveSheet.Range(AppHelpers.ManifestDataHolder.GetString2(44524) & i).Value)) Then SetFontColor(ExcelObj.ActiveSheet.Range(AppHelpers.ManifestDataHolder.GetString2(44524) & i))
                If Not IsValidCodeList(CStr(ExcelObj.ActiveSheet.Range(AppHelpers.ManifestDataHolder.GetString2(44527) & i).Value)) Then SetFontColor(ExcelObj.ActiveSheet.Range(AppHelpers.ManifestDataHolder.GetString2(44527) & i))
                If Not IsValidCodeList(CStr(ExcelObj.ActiveSheet.Range(AppHelpers.ManifestDataHolder.GetString2(3176) & i).Value)) Then SetFontColor(ExcelObj.ActiveSheet.Range(AppHelpers.ManifestDataHolder.GetString2(3176) & i))
                If Not IsValidCodeList(CStr(ExcelObj.ActiveSheet.Range(AppHelpers.ManifestDataHolder.GetString2(44530) & i).Value)) Then SetFontColor(ExcelObj.ActiveSheet.Range(AppHelpers.ManifestDataHolder.GetString2(44530) & i))
                If Not IsValidCodeList(CStr(ExcelObj.ActiveSheet.Range(AppHelpers.ManifestDataHolder.GetString2(44533) & i).Value)) Then SetFontColor(ExcelObj.ActiveSheet.Range(AppHelpers.ManifestDataHolder.GetString2(44533) & i))
                If Not IsValidCodeList(CStr(ExcelObj.ActiveSheet.Range(AppHelpers.ManifestDataHolder.GetString2(44536) & i).Value)) Then SetFontColor(ExcelObj.ActiveSheet.Range(AppHelpers.ManifestDataHolder.GetString2(44536) & i))
                i = i + AppHelpers.EnumLookup.GetInt(290996)
            End If
        Next i
        ' The message appears once the loop ends, whether or not any cell was coloured.
        MsgBox("表间验证完毕！", MsgBoxStyle.Information)
    End Sub

    ''' <summary>
    ''' Excel's Font.Color expects an OLE colour integer, so the .NET Red is converted first, giving
    ''' the OLE value 255.
    ''' </summary>
    Private Sub SetFontColor(ByVal kObj As Microsoft.Office.Interop.Excel.Range)
        kObj.Font.Color = ColorTranslator.ToOle(Color.Red)
    End Sub

    ''' <summary>
    ''' Uses the same row window and the same Len &gt; 7 filter, but here column A itself is
    ''' validated, and a failure colours column B. For a valid row, a looked-up substring is removed
    ''' from B's text, and the result goes through NormalizeCode and CInt. That text must therefore
    ''' convert to an integer. For example, "12-3" becomes "123" and then 123, an empty cell becomes
    ''' 4 and 不适用 becomes 5.
    ''' </summary>
    Private Sub ProcessAssetRowStatus()
        Dim i As Integer
        For i = 3640 To 3670
            If Len(CStr(ExcelObj.ActiveSheet.Range("A" & i).Value)) > 7 Then
                If Not IsValidCodeList(CStr(ExcelObj.ActiveSheet.Range("A" & i).Value)) Then
                    SetFontColor(ExcelObj.ActiveSheet.Range("B" & i))
                Else
                    Dim con As Integer = CInt(NormalizeCode(Replace(CStr(ExcelObj.ActiveSheet.Range("B" & i).Value), AppHelpers.ManifestDataHolder.GetString2(44521), "")))
                End If
            End If
        Next i
        MsgBox("表内逻辑验证完毕！", MsgBoxStyle.Information)
    End Sub

    ''' <summary>
    ''' Applies the same column-A check as ProcessAssetRowStatus. After each qualifying row it skips
    ''' ahead by a separately looked-up amount, as HighlightFilledAssetCells does.
    ''' </summary>
    Private Sub HighlightFilledRowCells()
        Dim i As Integer

        For i = 3640 To 3670
            If Len(CStr(ExcelObj.ActiveSheet.Range("A" & i).Value)) > 7 Then
                If Not IsValidCodeList(CStr(ExcelObj.ActiveSheet.Range("A" & i).Value)) Then SetFontColor(ExcelObj.ActiveSheet.Range("B" & i))
                i = i + AppHelpers.EnumLookup.GetInt(291040)
            End If
        Next i
        MsgBox("表内计算验证完毕！", MsgBoxStyle.Information)
    End Sub

    ''' <summary>
    ''' Builds two label columns, with captions at x=5 and value labels at x=346. Row k sits at y =
    ''' 37 + 25k, so row 10 lands at y=287. Because rowGap is always multiplied by 0, it never
    ''' shifts x. The value labels are blanked here until RefreshLabelValues fills them. Label23
    ''' sits on the first row at x=485. Label131, which ShowMousePosition writes to, starts hidden.
    ''' </summary>
    Private Sub LayoutFormLabels()
        Label131.Visible = False
        Label3.Location = New Point(144, 13)
        AppHelpers.ControlWidthSetter.SetWidth(Label3, AppHelpers.EnumLookup.GetInt(291068))
        Label23.Location = New Point(144 + 341, 37) : Label23.Text = ""
        AppHelpers.ControlWidthSetter.SetWidth(Label23, AppHelpers.EnumLookup.GetInt(291080))
        Dim leftX As Integer = 5
        Dim rightX As Integer = 5 + 341
        Dim rowGap As Integer = AppHelpers.EnumLookup.GetInt(291092)
        '左面版面
        Label4.Location = New Point(leftX + rowGap * 0, 37 + 25 * 0)
        AppHelpers.ControlWidthSetter.SetWidth(Label4, AppHelpers.EnumLookup.GetInt(291104))
        Label22.Location = New Point(rightX + rowGap * 0, 37 + 25 * 0) : Label22.Text = ""
        AppHelpers.ControlWidthSetter.SetWidth(Label22, AppHelpers.EnumLookup.GetInt(291116))
        Label5.Location = New Point(leftX + rowGap * 0, 37 + 25 * 1)
        AppHelpers.ControlWidthSetter.SetWidth(Label5, AppHelpers.EnumLookup.GetInt(291128))
        Label21.Location = New Point(rightX + rowGap * 0, 37 + 25 * 1) : Label21.Text = ""
        AppHelpers.ControlWidthSetter.SetWidth(Label21, AppHelpers.EnumLookup.GetInt(291140))

        Label6.Location = New Point(leftX + rowGap * 0, 37 + 25 * 2)
        AppHelpers.ControlWidthSetter.SetWidth(Label6, AppHelpers.EnumLookup.GetInt(291152))
        Label20.Location = New Point(rightX + rowGap * 0, 37 + 25 * 2)
        AppHelpers.ControlWidthSetter.SetWidth(Label20, AppHelpers.EnumLookup.GetInt(291164))
        Label20.Text = ""
        Label7.Location = New Point(leftX + rowGap * 0, 37 + 25 * 3)
        AppHelpers.ControlWidthSetter.SetWidth(Label7, AppHelpers.EnumLookup.GetInt(291176))
        Label19.Location = New Point(rightX + rowGap * 0, 37 + 25 * 3) : Label19.Text = ""
        AppHelpers.ControlWidthSetter.SetWidth(Label19, AppHelpers.EnumLookup.GetInt(291188))

        Label8.Location = New Point(leftX + rowGap * 0, 37 + 25 * 4)
        AppHelpers.ControlWidthSetter.SetWidth(Label8, AppHelpers.EnumLookup.GetInt(291200))
        Label18.Location = New Point(rightX + rowGap * 0, 37 + 25 * 4) : Label18.Text = ""
        AppHelpers.ControlWidthSetter.SetWidth(Label18, AppHelpers.EnumLookup.GetInt(291212))
        Label9.Location = New Point(leftX + rowGap * 0, 37 + 25 * 5)
        AppHelpers.ControlWidthSetter.SetWidth(Label9, AppHelpers.EnumLookup.GetInt(291224))
        Label17.Location = New Point(rightX + rowGap * 0, 37 + 25 * 5) : Label17.Text = ""
        AppHelpers.ControlWidthSetter.SetWidth(Label17, AppHelpers.EnumLookup.GetInt(291236))

        Label10.Location = New Point(leftX + rowGap * 0, 37 + 25 * 6)
        AppHelpers.ControlWidthSetter.SetWidth(Label10, AppHelpers.EnumLookup.GetInt(291248))
        Label16.Location = New Point(rightX + rowGap * 0, 37 + 25 * 6) : Label16.Text = ""
        AppHelpers.ControlWidthSetter.SetWidth(Label16, AppHelpers.EnumLookup.GetInt(291260))
        Label11.Location = New Point(leftX + rowGap * 0, 37 + 25 * 7)
        AppHelpers.ControlWidthSetter.SetWidth(Label11, AppHelpers.EnumLookup.GetInt(291272))
        Label15.Location = New Point(rightX + rowGap * 0, 37 + 25 * 7) : Label15.Text = ""
        AppHelpers.ControlWidthSetter.SetWidth(Label15, AppHelpers.EnumLookup.GetInt(291284))

        Label12.Location = New Point(leftX + rowGap * 0, 37 + 25 * 8)
        AppHelpers.ControlWidthSetter.SetWidth(Label12, AppHelpers.EnumLookup.GetInt(291296))
        Label27.Location = New Point(rightX + rowGap * 0, 37 + 25 * 8) : Label27.Text = ""
        AppHelpers.ControlWidthSetter.SetWidth(Label27, AppHelpers.EnumLookup.GetInt(291308))
        Label13.Location = New Point(leftX + rowGap * 0, 37 + 25 * 9)
        AppHelpers.ControlWidthSetter.SetWidth(Label13, AppHelpers.EnumLookup.GetInt(291320))
        Label28.Location = New Point(rightX + rowGap * 0, 37 + 25 * 9) : Label28.Text = ""
        AppHelpers.ControlWidthSetter.SetWidth(Label28, AppHelpers.EnumLookup.GetInt(291332))

        Label14.Location = New Point(leftX + rowGap * 0, 37 + 25 * 10)
        AppHelpers.ControlWidthSetter.SetWidth(Label14, AppHelpers.EnumLookup.GetInt(291344))
        Label29.Location = New Point(rightX + rowGap * 0, 37 + 25 * 10) : Label29.Text = ""
        AppHelpers.ControlWidthSetter.SetWidth(Label29, AppHelpers.EnumLookup.GetInt(291356))
    End Sub

    Private Sub HandleSheetKeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles MyBase.KeyDown
    End Sub

    Private Sub ShowMousePosition(ByVal sender As Object, ByVal e As MouseEventArgs) Handles ExcelObj.MouseMove
        ' e.X and e.Y give the pointer coordinates within the control.
        Label131.Text = "鼠标位置:" & e.X & "," & e.Y
    End Sub

    Private Sub OnFormLoad(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        ' The window is maximized and the spreadsheet is set up before the ranges are bound to the
        ' group boxes.
        m_Window(Me, FormWindowState.Maximized)
        hide_myexcel(ExcelObj, True)
        SetGroup(GroupBox1, "B6:B14")
        SetGroup(GroupBox2, "P6:P14")
        ' FilePath is chosen from the provider name before InitializeFormData runs; any provider
        ' name not listed here leaves FilePath as it was.
        If AppHelpers.AppSettings.ProviderName = "9207" Then
            FilePath = "利益分配表"
        ElseIf AppHelpers.AppSettings.ProviderName = "9206" Then
            FilePath = "示例企业"
        ElseIf AppHelpers.AppSettings.ProviderName = "9254" Then
            FilePath = "股东权益变动表"
        End If
        InitializeFormData()
        ' When AiCheckBox is already ticked after initialization, the export handler runs at once,
        ' receiving the load event's arguments.
        If AiCheckBox.Checked Then OnExportClick(sender, e)
    End Sub

    Private Sub CloseForm(ByVal sender As Object, ByVal e As EventArgs) Handles btn_Close.Click
        Me.Close()
    End Sub

    Private Sub ShowContextMenu(ByVal sender As Object, ByVal e As AxOWC11.ISpreadsheetEventSink_BeforeContextMenuEvent) Handles ExcelObj.BeforeContextMenu
        ' Setting the event's menu to Nothing replaces the menu the control is about to show.
        e.menu.Value = Nothing
    End Sub

    ''' <summary>
    ''' With tblindex 0, eight value labels are recomputed; with 1–8, only the one matching label
    ''' is; any other value skips that block. Labels 27, 20, 28 and 29 are recomputed on every call.
    ''' An exception ends the method in the empty Catch, so labels already updated keep their new
    ''' text and later ones keep their old text.
    ''' </summary>
    Private Sub RefreshLabelValues(ByVal tblindex As Integer)
        Try
            If tblindex = 0 Then
                '赋值到Label
                Label23.Text = CStr(SumColumnValues(AppHelpers.EnumLookup.GetInt(291380)))
                Label22.Text = CStr(SumColumnValues(AppHelpers.EnumLookup.GetInt(291384)))
                Label21.Text = CStr(SumColumnValues(AppHelpers.EnumLookup.GetInt(291388)))
                Label19.Text = CStr(SumColumnValues(AppHelpers.EnumLookup.GetInt(291392)))
                Label18.Text = CStr(SumColumnValues(AppHelpers.EnumLookup.GetInt(291396)))
                Label17.Text = CStr(SumColumnValues(AppHelpers.EnumLookup.GetInt(291400)))
                Label16.Text = CStr(SumColumnValues(AppHelpers.EnumLookup.GetInt(291404)))
                Label15.Text = CStr(SumColumnValues(AppHelpers.EnumLookup.GetInt(291408)))
            ElseIf tblindex = 1 Then
                Label23.Text = CStr(SumColumnValues(AppHelpers.EnumLookup.GetInt(291416)))
            ElseIf tblindex = 2 Then
                Label22.Text = CStr(SumColumnValues(AppHelpers.EnumLookup.GetInt(291424)))
            ElseIf tblindex = 3 Then
                Label21.Text = CStr(SumColumnValues(AppHelpers.EnumLookup.GetInt(291432)))
            ElseIf tblindex = 4 Then
                Label19.Text = CStr(SumColumnValues(AppHelpers.EnumLookup.GetInt(291440)))
            ElseIf tblindex = 5 Then
                Label18.Text = CStr(SumColumnValues(AppHelpers.EnumLookup.GetInt(291448)))
            ElseIf tblindex = 6 Then
                Label17.Text = CStr(SumColumnValues(AppHelpers.EnumLookup.GetInt(291456)))
            ElseIf tblindex = 7 Then
                Label16.Text = CStr(SumColumnValues(AppHelpers.EnumLookup.GetInt(291464)))
            ElseIf tblindex = 8 Then
                Label15.Text = CStr(SumColumnValues(AppHelpers.EnumLookup.GetInt(291472)))
            End If

            Label27.Text = CStr(SumColumnValues(AppHelpers.EnumLookup.GetInt(291476)))
            Label20.Text = CStr(SumColumnValues(AppHelpers.EnumLookup.GetInt(291480)))
            Label28.Text = CStr(SumColumnValues(AppHelpers.EnumLookup.GetInt(291484)))
            Label29.Text = CStr(SumColumnValues(AppHelpers.EnumLookup.GetInt(291488)))

            ' DoEvents lets the new label text repaint while the selection handler is still
            ' running.
            Application.DoEvents()
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Starts from a looked-up constant and adds the given column over rows 3536–3540, skipping
    ''' rows whose column A is empty. Num2Chr turns the column number into a letter, and each cell's
    ''' text passes through StrConv and FILTER_Part. An empty result counts as 0, and anything else
    ''' goes through CDbl. For example, with a starting constant of 0, the values "1.5", "" and "2"
    ''' sum to 3.5. The Double comes back boxed as Object.
    ''' </summary>
    Private Function SumColumnValues(ByVal col As Integer) As Object
        Dim hjs As Double = AppHelpers.EnumLookup.GetConstant(291492)
        For i As Integer = 3536 To 3540
            If Len(CStr(ExcelObj.ActiveSheet.Range("A" & i).Value)) > 0 Then
                Dim tt As String = CStr(FILTER_Part(StrConv(CStr(ExcelObj.ActiveSheet.Range(CStr(Num2Chr(col)) & i).Value), CType(AppHelpers.EnumLookup.GetInt(291508), VbStrConv), AppHelpers.EnumLookup.GetInt(291512))))
                Dim jj As Double = CDbl(IIf(tt = "", 0, tt))
                hjs += jj
            End If
        Next
        Return hjs
    End Function

    ''' <summary>
    ''' After Clean, empty input maps to "4" and 不适用 maps to "5". Any other code has its dashes
    ''' removed, so "12-34" becomes "1234".
    ''' </summary>
    Private Function NormalizeCode(ByVal code As String) As String
        Dim tmp_code As String = CStr(AppHelpers.SessionState.Clean(code))
        If tmp_code = "" Then
            NormalizeCode = CStr(4)
        ElseIf tmp_code = "不适用" Then
            NormalizeCode = CStr(5)
        Else
            NormalizeCode = Replace(tmp_code, "-", "")
        End If
    End Function

    Private Sub OnSheetActivate(ByVal sender As Object, ByVal e As EventArgs) Handles ExcelObj.SelectionChange
        '加载统计率
        RefreshLabelValues(0)
        ' Sys_CheBan is called again for every comparison, and VB's And/Or evaluate both sides. A
        ' single selection change can therefore call it many times.
        If Sys_CheBan(ExcelObj.ActiveCell) = 0 And AiCheckBox.Checked Then
            AiGroupBox.Visible = True
            ' y = 37 + 25×16 + 35 = 472, which places the box well below the last label row at
            ' y=287.
            AiGroupBox.Location = New Point(6, 37 + 25 * 16 + 35)
            addInfoExcelEvent(ExcelObj)
            Call setGroup(Me.AiGroupBox)
        End If
        ' Results 1–4, or a Sys_FunName of 14, set the sheet flag unless isDKZ holds, then draw
        ' the chart and log the message; every other result clears the flag.
        If Sys_CheBan(ExcelObj.ActiveCell) = 1 Or Sys_CheBan(ExcelObj.ActiveCell) = 2 Or Sys_CheBan(ExcelObj.ActiveCell) = 3 Or Sys_CheBan(ExcelObj.ActiveCell) = 4 Or Sys_FunName(ExcelObj.ActiveCell) = 14 Then
            If Not isDKZ(Ole(ExcelObj.ActiveSheet)) Then Call AppHelpers.SheetProtectionToggler.SetSheetFlag(Ole(ExcelObj.ActiveSheet), True)
            drawOWCChart(0)
            AppHelpers.EventLog.Write("点击““查看报表错误””查看具体错误信息！")
        Else : Call AppHelpers.SheetProtectionToggler.SetSheetFlag(Ole(ExcelObj.ActiveSheet), False)
        End If

        ' Results 5–9 write asset rows and leave early, so the check for 10 below is not reached.
        If Sys_CheBan(ExcelObj.ActiveCell) = 5 Or Sys_CheBan(ExcelObj.ActiveCell) = 6 Or Sys_CheBan(ExcelObj.ActiveCell) = 7 Or Sys_CheBan(ExcelObj.ActiveCell) = 8 Or Sys_CheBan(ExcelObj.ActiveCell) = 9 Then
            Call WriteAssetRows(AppHelpers.EnumLookup.GetInt(291624))
            Exit Sub
        End If
        ' The inline If gives 1 when Sys_FunName matches the looked-up value and 0 otherwise.
        ' Comparing that with a second lookup decides whether a match or a non-match triggers
        ' ImportParticulars.
        If Sys_CheBan(ExcelObj.ActiveCell) = 10 And If(Sys_FunName(ExcelObj.ActiveCell) = AppHelpers.EnumLookup.GetInt(291632), 1, 0) = AppHelpers.EnumLookup.GetInt(291636) Then
            Call ImportParticulars()
        End If
    End Sub

End Class
