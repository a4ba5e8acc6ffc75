' Loads the report cells of a fixed-asset impairment form from a remote data server and drives two
' spreadsheet controls, ExcelObj and AxSpreadsheet1. RefreshAssetWorkbook opens a RemoteServer
' connection into DataServer, fills CategoryDataSet with CFCellTable rows for the report ID held
' in FieldLabel, and reads ExcelNum into EditMode to pick the sheet name. It then calls
' FillExcelSheet and FetchSheetData, which loads IndexSub rows into AssetDataSet. The row-scanning
' routines walk sheet rows 4 to 6 and turn cells blue when IsValidCodeList rejects them, while
' LayoutLabels and InitializeWindow arrange the window.
Imports System.Data.OleDb
Imports FBRfunction
Imports bsxbrlfunction
Imports xbrlfunction.GridPart
Imports Microsoft.Office.Interop
Imports App

Partial Class FrmfixedassetsL2015
    Inherits System.Windows.Forms.Form

#Region "Function"

    ''' <summary>
    ''' Runs LoadStatusData before connecting. It then replaces DataServer with a new RemoteServer
    ''' bound to a per-user data file. For example, ReportFileName "rpt" and UserName "ann" give
    ''' "rptann.dat". It then refills CategoryDataSet from CFCellTable.
    ''' </summary>
    Private Sub ConnectAndLoadAssets()


        LoadStatusData()
        Dim con As String = AppSettings.ConnectionString

        DataServer = New RemoteClass.RemoteServer
        DataServer.InitialiseConn(AppSettings.ReportSubtitle, AppSettings.ReportFileName & AppSettings.UserName & ".dat", Computername, ManifestKeyHolder.GetInt(56988))
        Try
            ' CategoryDataSet is replaced before the query runs, so after a failed fetch it holds
            ' this new DataSet rather than rows from an earlier load.
            CategoryDataSet = New DataSet
            ' FieldLabel supplies the ReportID in the WHERE clause and is also passed to
            ' GetDataSet as the table name, so the rows land in a table named after the report ID.
            Dim connstr As String = "SELECT * FROM CFCellTable where ReportID = " & FieldLabel & ""
            ' Any failure is caught here and shown to the user, and callers go on with whatever
            ' CategoryDataSet holds.
            DataServer.GetDataSet(AppSettings.ReportSubtitle, connstr, AppSettings.LastMessage, CategoryDataSet, FieldLabel)
        Catch ex As Exception
            Dim e11 As Exception = ex
            MsgBox(e11.Message)
        End Try
    End Sub


    ''' <summary>
    ''' Unlike ConnectAndLoadAssets, this does not create a new CategoryDataSet, so the CFCellTable
    ''' query fills whatever set is already there. A second query, whose text comes from
    ''' ManifestDataHolder, goes into ds_ExcelNum under the table name "max_ExcelNum".
    ''' </summary>
    Private Sub RefreshAssetWorkbook()
        Dim con As String = AppSettings.ConnectionString
        DataServer = New RemoteClass.RemoteServer
        DataServer.InitialiseConn(AppSettings.ReportSubtitle, AppSettings.ReportFileName & AppSettings.UserName & ".dat", Computername, ManifestKeyHolder.GetInt(56992))
        Try

            Dim connstr As String = "SELECT * FROM CFCellTable where ReportID = " & FieldLabel & ""
            DataServer.GetDataSet(AppSettings.ReportSubtitle, connstr, AppSettings.LastMessage, CategoryDataSet, FieldLabel)
            connstr = ManifestDataHolder.GetString2(58140)
            Dim ds_ExcelNum As New DataSet
            DataServer.GetDataSet(AppSettings.ReportSubtitle, connstr, AppSettings.LastMessage, ds_ExcelNum, "max_ExcelNum")


            ' Takes ExcelNum from the first row of the first table, trims it and converts it, so "
            ' 31 " becomes 31. An empty result or non-numeric text throws, which skips all later
            ' steps and lands in the Catch below.
            EditMode = CInt(Trim(ds_ExcelNum.Tables(0).Rows(0).Item("ExcelNum")))

            ' ExcelNum 30 or 31 selects the "M3" sheet name and any other value selects "M1". The
            ' same name is passed for the active sheets of both ExcelObj and AxSpreadsheet1, so
            ' the two controls stay in step.
            If EditMode = 31 Or EditMode = 30 Then
                GF.sheetnameRHS(ExcelObj.ActiveSheet.Name, "表格 3.16.2 减值准备FA-L4N4M3")
                GF.sheetnameRHS(AxSpreadsheet1.ActiveSheet.Name, "表格 3.16.2 减值准备FA-L4N4M3")

            Else
                GF.sheetnameRHS(ExcelObj.ActiveSheet.Name, "表格 3.16.2 减值准备FA-L4N4M1")
                GF.sheetnameRHS(AxSpreadsheet1.ActiveSheet.Name, "表格 3.16.2 减值准备FA-L4N4M1")
            End If

            ' FillExcelSheet and FetchSheetData run only when CategoryDataSet exists.
            ' FetchSheetData receives DataServer, so it reuses the connection opened above instead
            ' of opening its own.
            If CategoryDataSet IsNot Nothing Then
                FillExcelSheet()
                FetchSheetData(DataServer)
            End If

        Catch ex As Exception
            Dim e11 As Exception = ex

            ' Shows ToString rather than Message, so the user sees the exception type and stack
            ' trace. The message box style is read from ManifestKeyHolder.
            Dim result As MsgBoxResult = MsgBox(e11.ToString, CType(ManifestKeyHolder.GetInt(57012), MsgBoxStyle))
        End Try
    End Sub

    ''' <summary>
    ''' Queries CFCellTable for the report ID plus a looked-up clause suffix into a local DataSet. A
    ''' copy of the result table goes into _assetDataSet. One row's twelve columns are then written,
    ''' each through ParseAssetValue, into twelve cells on AxSpreadsheet1's active sheet.
    ''' </summary>
    Private Sub FillSheetFromServer(ByVal server As RemoteClass.RemoteServer)
        Try
            Dim connstr As String = "SELECT * FROM CFCellTable where ReportID = " & FieldLabel & ManifestDataHolder.GetString2(58285)
            Dim dsCells As New DataSet
            server.GetDataSet(AppSettings.ReportSubtitle, connstr, AppSettings.LastMessage, dsCells, FieldLabel)
            If dsCells IsNot Nothing Then
                Dim row As DataRow
                Try
                    ' Renames the selected result table, then adds a copy of it to _assetDataSet.
                    ' DataTableCollection.Add throws when a table of that name is already present,
                    ' for example on a second call, and the empty Catch lets the method carry on
                    ' writing cells anyway.
                    dsCells.Tables(ManifestKeyHolder.GetInt(57016)).TableName = ManifestDataHolder.GetString2(58431)
                    _assetDataSet.Tables.Add(dsCells.Tables(ManifestDataHolder.GetString2(58431)).Copy())
                Catch ex As Exception
                    Dim e12 As Exception = ex
                End Try
                ' The row is read from dsCells, not from the copy in _assetDataSet. If the
                ' looked-up table or row index is out of range, the outer Catch shows the message
                ' and no cells are written.
                row = dsCells.Tables(ManifestKeyHolder.GetInt(57020)).Rows(ManifestKeyHolder.GetInt(57024))
                ' Each address joins a looked-up column string with a looked-up row number. CStr
                ' on a DBNull column throws, which stops the remaining writes at that cell and
                ' shows the error.
                AxSpreadsheet1.ActiveSheet.Range(ManifestDataHolder.GetString2(43469) & ManifestKeyHolder.GetInt(57028)).Value = ParseAssetValue(CStr(row(ManifestDataHolder.GetString2(46634))))
                AxSpreadsheet1.ActiveSheet.Range(ManifestDataHolder.GetString2(43489) & ManifestKeyHolder.GetInt(57032)).Value = ParseAssetValue(CStr(row(ManifestDataHolder.GetString2(46671))))
                AxSpreadsheet1.ActiveSheet.Range(ManifestDataHolder.GetString2(43513) & ManifestKeyHolder.GetInt(57036)).Value = ParseAssetValue(CStr(row(ManifestDataHolder.GetString2(46756))))
                AxSpreadsheet1.ActiveSheet.Range(ManifestDataHolder.GetString2(3179) & ManifestKeyHolder.GetInt(57040)).Value = ParseAssetValue(CStr(row(ManifestDataHolder.GetString2(46818))))
                AxSpreadsheet1.ActiveSheet.Range(ManifestDataHolder.GetString2(43634) & ManifestKeyHolder.GetInt(57044)).Value = ParseAssetValue(CStr(row(ManifestDataHolder.GetString2(46857))))
                AxSpreadsheet1.ActiveSheet.Range(ManifestDataHolder.GetString2(43682) & ManifestKeyHolder.GetInt(57048)).Value = ParseAssetValue(CStr(row(ManifestDataHolder.GetString2(46977))))
                AxSpreadsheet1.ActiveSheet.Range(ManifestDataHolder.GetString2(44524) & ManifestKeyHolder.GetInt(57052)).Value = ParseAssetValue(CStr(row(ManifestDataHolder.GetString2(47103))))
                AxSpreadsheet1.ActiveSheet.Range(ManifestDataHolder.GetString2(44527) & ManifestKeyHolder.GetInt(57056)).Value = ParseAssetValue(CStr(row(ManifestDataHolder.GetString2(47251))))
                AxSpreadsheet1.ActiveSheet.Range(ManifestDataHolder.GetString2(3176) & ManifestKeyHolder.GetInt(57060)).Value = ParseAssetValue(CStr(row(ManifestDataHolder.GetString2(47652))))
                AxSpreadsheet1.ActiveSheet.Range(ManifestDataHolder.GetString2(44530) & ManifestKeyHolder.GetInt(57064)).Value = ParseAssetValue(CStr(row(ManifestDataHolder.GetString2(47625))))
                AxSpreadsheet1.ActiveSheet.Range(ManifestDataHolder.GetString2(44533) & ManifestKeyHolder.GetInt(57068)).Value = ParseAssetValue(CStr(row(ManifestDataHolder.GetString2(47685))))
                AxSpreadsheet1.ActiveSheet.Range(ManifestDataHolder.GetString2(44536) & ManifestKeyHolder.GetInt(57072)).Value = ParseAssetValue(CStr(row(ManifestDataHolder.GetString2(47778))))
            End If
        Catch ex As Exception
            Dim e11 As Exception = ex
            MsgBox(e11.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Replaces AssetDataSet and loads IndexSub rows with ExcelNum 0 and a non-null IsNumber into a
    ''' table named "Index_defaut". Both branches of the DefaultDateFormat test build the same query
    ''' text, so the result does not depend on that setting.
    ''' </summary>
    Private Sub FetchSheetData(ByVal server As RemoteClass.RemoteServer)

        Try
            AssetDataSet = New DataSet
            Dim connstr As String
            If AppSettings.DefaultDateFormat = ManifestDataHolder.GetString2(42025) Then
                connstr = "select * from IndexSub where ExcelNum=0 and IsNumber is not null"
            Else
                connstr = "select * from IndexSub where ExcelNum=0 and IsNumber is not null"
            End If
            server.GetDataSet(AppSettings.ReportSubtitle, connstr, AppSettings.LastMessage, AssetDataSet, "Index_defaut")
        Catch ex As Exception
            Dim e11 As Exception = ex
            MsgBox(e11.Message)
        End Try

    End Sub

    ''' <summary>
    ''' The order matters. RefreshAssetWorkbook must run first so the sheets are renamed and
    ''' CategoryDataSet and AssetDataSet are filled before FillAssetSheets(2) and FormatDataRows use
    ''' the sheets. HandleStep(1) has an empty body here.
    ''' </summary>
    Private Sub OnFormLoad(ByVal sender As System.Object, ByVal e As System.EventArgs)


        RefreshAssetWorkbook()
        FillAssetSheets(2)
        HandleStep(1)
        FormatDataRows()

    End Sub

    ''' <summary>
    ''' Handles Button1. Despite its name, colno is a sheet row number that is appended to column
    ''' letters. A row counts only when its first-column text, trimmed, is longer than a looked-up
    ''' threshold. On such a row, each of eleven cells that fails IsValidCodeList turns blue.
    ''' </summary>
    Private Sub MarkFilledRows(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button1.Click

        Dim colno As Integer = 4
        ' Loop Until checks the condition at the end, so row 4 is always examined and rows stop
        ' once colno passes 6.
        Do
            If Len(Trim(ExcelObj.ActiveSheet.Range(ManifestDataHolder.GetString2(43469) & colno).Text)) > ManifestKeyHolder.GetInt(57092) Then

                If Not IsValidCodeList(CStr(ExcelObj.ActiveSheet.Range(ManifestDataHolder.GetString2(43489) & colno).Value)) Then
                    ApplyDefaultFontColor(ExcelObj.ActiveSheet.Range(ManifestDataHolder.GetString2(43489) & colno))
                End If
                If Not IsValidCodeList(CStr(ExcelObj.ActiveSheet.Range(ManifestDataHolder.GetString2(43513) & colno).Value)) Then
                    ApplyDefaultFontColor(ExcelObj.ActiveSheet.Range(ManifestDataHolder.GetString2(43513) & colno))
                End If
                If Not IsValidCodeList(CStr(ExcelObj.ActiveSheet.Range(ManifestDataHolder.GetString2(3179) & colno).Value)) Then
                    ApplyDefaultFontColor(ExcelObj.ActiveSheet.Range(ManifestDataHolder.GetString2(3179) & colno))
                End If
                If Not IsValidCodeList(CStr(ExcelObj.ActiveSheet.Range(ManifestDataHolder.GetString2(43634) & colno).Value)) Then
                    ApplyDefaultFontColor(ExcelObj.ActiveSheet.Range(ManifestDataHolder.GetString2(43634) & colno))
                End If
                If Not IsValidCodeList(CStr(ExcelObj.ActiveSheet.Range(ManifestDataHolder.GetString2(43682) & colno).Value)) Then
                    ApplyDefaultFontColor(ExcelObj.ActiveSheet.Range(ManifestDataHolder.GetString2(43682) & colno))
                End If
                If Not IsValidCodeList(CStr(ExcelObj.ActiveSheet.Range(ManifestDataHolder.GetString2(44524) & colno).Value)) Then
                    ApplyDefaultFontColor(ExcelObj.ActiveSheet.Range(ManifestDataHolder.GetString2(44524) & colno))
                End If
                If Not IsValidCodeList(CStr(ExcelObj.ActiveSheet.Range(ManifestDataHolder.GetString2(44527) & colno).Value)) Then
                    ApplyDefaultFontColor(ExcelObj.ActiveSheet.Range(ManifestDataHolder.GetString2(44527) & colno))
                End If
                If Not IsValidCodeList(CStr(ExcelObj.ActiveSheet.Range(ManifestDataHolder.GetString2(3176) & colno).Value)) Then
                    ApplyDefaultFontColor(ExcelObj.ActiveSheet.Range(ManifestDataHolder.GetString2(3176) & colno))
                End If
                If Not IsValidCodeList(CStr(ExcelObj.ActiveSheet.Range(ManifestDataHolder.GetString2(44530) & colno).Value)) Then
                    ApplyDefaultFontColor(ExcelObj.ActiveSheet.Range(ManifestDataHolder.GetString2(44530) & colno))
                End If
                If Not IsValidCodeList(CStr(ExcelObj.ActiveSheet.Range(ManifestDataHolder.GetString2(44533) & colno).Value)) Then
                    ApplyDefaultFontColor(ExcelObj.ActiveSheet.Range(ManifestDataHolder.GetString2(44533) & colno))
                End If
                If Not IsValidCodeList(CStr(ExcelObj.ActiveSheet.Range(ManifestDataHolder.GetString2(44536) & colno).Value)) Then
                    ApplyDefaultFontColor(ExcelObj.ActiveSheet.Range(ManifestDataHolder.GetString2(44536) & colno))
                End If
                ' After a matched row, colno grows by this looked-up step plus the 1 added below.
                ' For example, if row 4 matches, the next row checked is 5 plus the step. Any step
                ' of 2 or more ends the loop right after row 4.
                colno = colno + ManifestKeyHolder.GetInt(57096)

            End If
            colno = colno + 1
        Loop Until colno > 6

        Dim result As MsgBoxResult = MsgBox("CheckIsNumber has finished！", CType(ManifestKeyHolder.GetInt(57108), MsgBoxStyle))
    End Sub

    ''' <summary>
    ''' ColorTranslator.ToWin32 packs the color as R + G*256 + B*65536, the form Excel's Font.Color
    ''' expects. Blue (0, 0, 255) becomes 16711680.
    ''' </summary>
    Private Sub ApplyDefaultFontColor(ByVal xrange As Excel.Range)
        xrange.Font.Color = ColorTranslator.ToWin32(System.Drawing.Color.Blue)
    End Sub

    ''' <summary>
    ''' Unlike MarkFilledRows, this tests the first column's own value. On failure it colors the
    ''' second-column cell of that row, and it always advances one row, so rows 4, 5 and 6 are each
    ''' visited.
    ''' </summary>
    Private Sub ValidateRows()

        Dim colno As Integer = 4


        Do
            If Len(Trim(ExcelObj.ActiveSheet.Range(ManifestDataHolder.GetString2(43469) & colno).Text)) > ManifestKeyHolder.GetInt(57116) Then

                If Not IsValidCodeList(CStr(ExcelObj.ActiveSheet.Range(ManifestDataHolder.GetString2(43469) & colno).Value)) Then
                    ApplyDefaultFontColor(ExcelObj.ActiveSheet.Range(ManifestDataHolder.GetString2(43489) & colno))
                Else
                    ' Strips a looked-up substring and normalizes the text, then converts it with
                    ' CInt. Non-numeric text throws, and this method has no Try, so the exception
                    ' reaches the caller before the final message box.
                    Dim con As Integer = CInt(NormalizeCellText(Replace(CStr(ExcelObj.ActiveSheet.Range(ManifestDataHolder.GetString2(43489) & colno).Text), ManifestDataHolder.GetString2(44521), "")))
                End If

            End If
            colno = colno + 1
        Loop Until colno > 6


        Dim result As MsgBoxResult = MsgBox("ClearCellsValue has finished！", CType(ManifestKeyHolder.GetInt(57128), MsgBoxStyle))
    End Sub

    ''' <summary>
    ''' Uses the same first-column test and coloring as ValidateRows without the conversion branch.
    ''' After a match it skips ahead by a looked-up step, as MarkFilledRows does.
    ''' </summary>
    Private Sub MarkRows()

        Dim colno As Integer = 4


        Do
            If Len(Trim(ExcelObj.ActiveSheet.Range(ManifestDataHolder.GetString2(43469) & colno).Text)) > ManifestKeyHolder.GetInt(57136) Then

                If Not IsValidCodeList(CStr(ExcelObj.ActiveSheet.Range(ManifestDataHolder.GetString2(43469) & colno).Value)) Then
                    ApplyDefaultFontColor(ExcelObj.ActiveSheet.Range(ManifestDataHolder.GetString2(43489) & colno))
                End If
                colno = colno + ManifestKeyHolder.GetInt(57140)

            End If
            colno = colno + 1
        Loop Until colno > 6


        Dim result As MsgBoxResult = MsgBox("ClearCellsValue has finished！", CType(ManifestKeyHolder.GetInt(57152), MsgBoxStyle))
    End Sub

    ''' <summary>
    ''' Places a left label and a right label for each row of the panel. Their X is leftCol or
    ''' rightCol plus rowHeight times a per-label factor, so with leftCol 10, rowHeight 20 and
    ''' factor 3 a left label sits at X 70. Y and width are looked up directly. Every right-hand
    ''' label has its text cleared.
    ''' </summary>
    Private Sub LayoutLabels()
        ' Label131 shows the mouse X coordinate in ShowMouseLocation. Its visibility depends on
        ' whether the looked-up value is non-zero.
        Label131.Visible = ManifestKeyHolder.GetInt(57156) <> 0
        Label3.Location = New Point(ManifestKeyHolder.GetInt(57160), ManifestKeyHolder.GetInt(57164))
        Label3.Width = ManifestKeyHolder.GetInt(57168)
        Label23.Location = New Point(ManifestKeyHolder.GetInt(57172), ManifestKeyHolder.GetInt(57176))
        Label23.Text = ""
        Label23.Width = ManifestKeyHolder.GetInt(57180)
        Dim leftCol As Integer = ManifestKeyHolder.GetInt(57184)
        Dim rightCol As Integer = ManifestKeyHolder.GetInt(57188)
        Dim rowHeight As Integer = ManifestKeyHolder.GetInt(57192)
        Label4.Location = New Point(leftCol + rowHeight * ManifestKeyHolder.GetInt(57196), ManifestKeyHolder.GetInt(57200))
        Label4.Width = ManifestKeyHolder.GetInt(57204)
        Label22.Location = New Point(rightCol + rowHeight * ManifestKeyHolder.GetInt(57208), ManifestKeyHolder.GetInt(57212))
        Label22.Text = ""
        Label22.Width = ManifestKeyHolder.GetInt(57216)
        Label5.Location = New Point(leftCol + rowHeight * ManifestKeyHolder.GetInt(57220), ManifestKeyHolder.GetInt(57224))
        Label5.Width = ManifestKeyHolder.GetInt(57228)
        Label21.Location = New Point(rightCol + rowHeight * ManifestKeyHolder.GetInt(57232), ManifestKeyHolder.GetInt(57236))
        Label21.Text = ""
        Label21.Width = ManifestKeyHolder.GetInt(57240)
        Label24.Location = New Point(leftCol + rowHeight * ManifestKeyHolder.GetInt(57244), ManifestKeyHolder.GetInt(57248))
        Label24.Width = ManifestKeyHolder.GetInt(57252)
        lbl_Acquisitions.Location = New Point(rightCol + rowHeight * ManifestKeyHolder.GetInt(57256), ManifestKeyHolder.GetInt(57260))
        lbl_Acquisitions.Text = ""
        lbl_Acquisitions.Width = ManifestKeyHolder.GetInt(57264)
        Label26.Location = New Point(leftCol + rowHeight * ManifestKeyHolder.GetInt(57268), ManifestKeyHolder.GetInt(57272))
        Label26.Width = ManifestKeyHolder.GetInt(57276)
        Label25.Location = New Point(rightCol + rowHeight * ManifestKeyHolder.GetInt(57280), ManifestKeyHolder.GetInt(57284))
        Label25.Text = ""
        Label25.Width = ManifestKeyHolder.GetInt(57288)
        Label30.Location = New Point(leftCol + rowHeight * ManifestKeyHolder.GetInt(57292), ManifestKeyHolder.GetInt(57296))
        Label30.Width = ManifestKeyHolder.GetInt(57300)
        Label2.Location = New Point(rightCol + rowHeight * ManifestKeyHolder.GetInt(57304), ManifestKeyHolder.GetInt(57308))
        Label2.Text = ""
        Label2.Width = ManifestKeyHolder.GetInt(57312)
        Label34.Location = New Point(leftCol + rowHeight * ManifestKeyHolder.GetInt(57316), ManifestKeyHolder.GetInt(57320))
        Label34.Width = ManifestKeyHolder.GetInt(57324)
        Label33.Location = New Point(rightCol + rowHeight * ManifestKeyHolder.GetInt(57328), ManifestKeyHolder.GetInt(57332))
        Label33.Text = ""
        Label33.Width = ManifestKeyHolder.GetInt(57336)
        Label32.Location = New Point(leftCol + rowHeight * ManifestKeyHolder.GetInt(57340), ManifestKeyHolder.GetInt(57344))
        Label32.Width = ManifestKeyHolder.GetInt(57348)
        Label31.Location = New Point(rightCol + rowHeight * ManifestKeyHolder.GetInt(57352), ManifestKeyHolder.GetInt(57356))
        Label31.Text = ""
        Label31.Width = ManifestKeyHolder.GetInt(57360)
        Label6.Location = New Point(leftCol + rowHeight * ManifestKeyHolder.GetInt(57364), ManifestKeyHolder.GetInt(57368))
        Label6.Width = ManifestKeyHolder.GetInt(57372)
        Label20.Location = New Point(rightCol + rowHeight * ManifestKeyHolder.GetInt(57376), ManifestKeyHolder.GetInt(57380))
        Label20.Width = ManifestKeyHolder.GetInt(57384)
        Label20.Text = ""
        Label7.Location = New Point(leftCol + rowHeight * ManifestKeyHolder.GetInt(57388), ManifestKeyHolder.GetInt(57392))
        Label7.Width = ManifestKeyHolder.GetInt(57396)
        Label19.Location = New Point(rightCol + rowHeight * ManifestKeyHolder.GetInt(57400), ManifestKeyHolder.GetInt(57404))
        Label19.Text = ""
        Label19.Width = ManifestKeyHolder.GetInt(57408)
        Label8.Location = New Point(leftCol + rowHeight * ManifestKeyHolder.GetInt(57412), ManifestKeyHolder.GetInt(57416))
        Label8.Width = ManifestKeyHolder.GetInt(57420)
        Label18.Location = New Point(rightCol + rowHeight * ManifestKeyHolder.GetInt(57424), ManifestKeyHolder.GetInt(57428))
        Label18.Text = ""
        Label18.Width = ManifestKeyHolder.GetInt(57432)
        Label9.Location = New Point(leftCol + rowHeight * ManifestKeyHolder.GetInt(57436), ManifestKeyHolder.GetInt(57440))
        Label9.Width = ManifestKeyHolder.GetInt(57444)
        Label17.Location = New Point(rightCol + rowHeight * ManifestKeyHolder.GetInt(57448), ManifestKeyHolder.GetInt(57452))
        Label17.Text = ""
        Label17.Width = ManifestKeyHolder.GetInt(57456)
        Label10.Location = New Point(leftCol + rowHeight * ManifestKeyHolder.GetInt(57460), ManifestKeyHolder.GetInt(57464))
        Label10.Width = ManifestKeyHolder.GetInt(57468)
        Label16.Location = New Point(rightCol + rowHeight * ManifestKeyHolder.GetInt(57472), ManifestKeyHolder.GetInt(57476))
        Label16.Text = ""
        Label16.Width = ManifestKeyHolder.GetInt(57480)
        Label36.Location = New Point(leftCol + rowHeight * ManifestKeyHolder.GetInt(57484), ManifestKeyHolder.GetInt(57488))
        Label36.Width = ManifestKeyHolder.GetInt(57492)
        Label35.Location = New Point(rightCol + rowHeight * ManifestKeyHolder.GetInt(57496), ManifestKeyHolder.GetInt(57500))
        Label35.Text = ""
        Label35.Width = ManifestKeyHolder.GetInt(57504)
        Label11.Location = New Point(leftCol + rowHeight * ManifestKeyHolder.GetInt(57508), ManifestKeyHolder.GetInt(57512))
        Label11.Width = ManifestKeyHolder.GetInt(57516)
        Label15.Location = New Point(rightCol + rowHeight * ManifestKeyHolder.GetInt(57520), ManifestKeyHolder.GetInt(57524))
        Label15.Text = ""
        Label15.Width = ManifestKeyHolder.GetInt(57528)
        Label12.Location = New Point(leftCol + rowHeight * ManifestKeyHolder.GetInt(57532), ManifestKeyHolder.GetInt(57536))
        Label12.Width = ManifestKeyHolder.GetInt(57540)
        Label27.Location = New Point(rightCol + rowHeight * ManifestKeyHolder.GetInt(57544), ManifestKeyHolder.GetInt(57548))
        Label27.Text = ""
        Label27.Width = ManifestKeyHolder.GetInt(57552)
        Label13.Location = New Point(leftCol + rowHeight * ManifestKeyHolder.GetInt(57556), ManifestKeyHolder.GetInt(57560))
        Label13.Width = ManifestKeyHolder.GetInt(57564)
        Label28.Location = New Point(rightCol + rowHeight * ManifestKeyHolder.GetInt(57568), ManifestKeyHolder.GetInt(57572))
        Label28.Text = ""
        Label28.Width = ManifestKeyHolder.GetInt(57576)
        Label14.Location = New Point(leftCol + rowHeight * ManifestKeyHolder.GetInt(57580), ManifestKeyHolder.GetInt(57584))
        Label14.Width = ManifestKeyHolder.GetInt(57588)
        Label29.Location = New Point(rightCol + rowHeight * ManifestKeyHolder.GetInt(57592), ManifestKeyHolder.GetInt(57596))
        Label29.Text = ""
        Label29.Width = ManifestKeyHolder.GetInt(57600)
    End Sub

    Private Sub HandleFormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        ' Disposes the form as soon as FormClosing fires. Any later handler or code after Close
        ' that touches the form's controls meets a disposed form.
        Me.Dispose(True)

    End Sub


    ''' <summary>
    ''' Handles MyBase.Load. If any step throws, the remaining steps are skipped, including enabling
    ''' Timer1. The timer is therefore started only after the window, ExcelObj and both group box
    ''' tags are set up.
    ''' </summary>
    Private Sub InitializeWindow(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Timer1.Interval = ManifestKeyHolder.GetInt(57608)

            ' Passes the active sheet's used row count plus 20 as the second argument, so a sheet
            ' using 50 rows passes 70.
            SessionState.SetPaneWidth(ManifestKeyHolder.GetInt(57612), ExcelObj.ActiveSheet.UsedRange.Rows.Count + 20)

            WindowState = Windows.Forms.FormWindowState.Maximized
            ExcelObj.Visible = True
            ExcelObj.Enabled = True

            ' Both group boxes receive the same tag string. Any code that tells them apart by Tag
            ' cannot do so.
            GroupBox1.Tag = ManifestDataHolder.GetString2(58699)
            GroupBox2.Tag = ManifestDataHolder.GetString2(58699)
            Timer1.Enabled = True
        Catch ex As Exception
            Dim e11 As Exception = ex
            MsgBox(e11.Message)
        End Try

    End Sub

    Private Sub ShowMouseLocation(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ExcelObj.MouseMove
        ' Reports only the X coordinate of the pointer over ExcelObj. Y is not shown.
        Label131.Text = "鼠标所在的 X 坐标: " & e.X.ToString()

    End Sub

    Private Sub CloseForm(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Close.Click
        Me.Close()
    End Sub


    Private Sub OnBeforeContextMenu(ByVal sender As Object, ByVal e As AxOWC11.ISpreadsheetEventSink_BeforeContextMenuEvent) Handles ExcelObj.BeforeContextMenu
        ' Replaces the menu handed to the event with Nothing before the spreadsheet control uses
        ' it.
        e.menu.Value = Nothing
    End Sub


#End Region


#Region "FUN"
    ''' <summary>
    ''' Has an empty body. OnFormLoad calls it with 1, and the call currently has no effect.
    ''' </summary>
    Private Sub HandleStep(newmenu As Integer)

    End Sub

    ''' <summary>
    ''' colno is a character code, and Chr(colno) gives the column letter, so 67 reads column C.
    ''' Only rows 4 to 6 whose first-column text passes the length threshold are counted. Each
    ''' cell's text is converted by StrConv with looked-up options, passed through FILTER_Part and
    ''' trimmed. Empty text counts as 0, so "12.5", "" and "3" sum to 15.5.
    ''' </summary>
    Private Function SumColumnValues(ByVal colno As Integer) As Object
        Dim sumr As Double = 0.0
        For i As Integer = 4 To 6


            If Len(Trim(ExcelObj.ActiveSheet.Range(ManifestDataHolder.GetString2(43469) & i).Text)) > ManifestKeyHolder.GetInt(57648) Then
                Dim TotalCells As String = Trim(FILTER_Part(StrConv(CStr(ExcelObj.ActiveSheet.Range(Chr(colno) & i).Text), CType(ManifestKeyHolder.GetInt(57652), VbStrConv), ManifestKeyHolder.GetInt(57656))))
                ' IIf evaluates both branches and returns an Object, which CDbl then converts.
                ' Text that is still non-numeric after filtering throws, and nothing here catches
                ' it.
                Dim cellValue As Double = CDbl(IIf(TotalCells = "", 0, TotalCells))
                sumr = sumr + cellValue
            End If
        Next
        Return sumr
    End Function


    ''' <summary>
    ''' Cleans and trims the text. Empty text maps to one looked-up integer and a particular
    ''' looked-up string maps to another. Anything else loses every occurrence of a looked-up
    ''' substring. ValidateRows depends on this to give CInt a numeric string.
    ''' </summary>
    Private Function NormalizeCellText(ByVal cellText As String) As String
        Dim result As String
        Dim cleaned As String = Trim(SessionState.Clean(cellText))
        If cleaned = "" Then
            result = CStr(ManifestKeyHolder.GetInt(57684))
        ElseIf cleaned = ManifestDataHolder.GetString2(6934) Then
            result = CStr(ManifestKeyHolder.GetInt(57692))
        Else
            result = Replace(cleaned, ManifestDataHolder.GetString2(4555), "")
        End If
        Return result
    End Function


#End Region

End Class
