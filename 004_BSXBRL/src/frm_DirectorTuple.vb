Imports System.Data.OleDb
Imports App
Imports RemoteClass

Public Class frm_DirectorTuple
    Private Command As New OleDbCommand
    ''' <summary>
    ''' Remote data access used for every read and write in this form; InitialiseConn is called
    ''' again before each query rather than keeping one connection open across calls.
    ''' </summary>
    Dim RS As New RemoteServer
    Private odaCmd As OleDbDataAdapter
    ''' <summary>
    ''' Shared result set filled by showgrid: "Tuple" is loaded first into the fresh DataSet, then
    ''' "Duration0", "PrevDate" and the history table that LoadHistory refreshes. loadDetail reads
    ''' Tables(0) as its row source.
    ''' </summary>
    Private dsCommon As DataSet
    ''' <summary>
    ''' Pending dates for the row being edited in grp_date, held as short date strings. They come
    ''' from the row's own cells or from the pickers, and btn_Ok clears them.
    ''' </summary>
    Private sfromdate As String = ""
    Private sTodate As String = ""
    ''' <summary>
    ''' Index of the list item whose date panel is open; btn_Ok and the Escape handler both act on
    ''' this item.
    ''' </summary>
    Private irow As Integer
    ''' <summary>
    ''' One SortedList per Duration0 row, in row order, mapping leaf Column12 keys to Label3 values.
    ''' btn_save and SetDataNow index entries 0, 1 and 2, so Duration0 must have at least three
    ''' rows.
    ''' </summary>
    Private ArrHistory As ArrayList
    ''' <summary>
    ''' Key list built by GetData, with each key followed by a separator. LoadHistory builds its
    ''' query from it up to the last separator. Nothing resets it, so it only grows.
    ''' </summary>
    Private sColValue As String = ""
    ''' <summary>
    ''' True while loadDetail fills the list, so the Checked changes it makes in code neither open
    ''' the date panel nor clear dates in LstDetail_ItemChecked.
    ''' </summary>
    Dim bEdited As Boolean

    ''' <summary>
    ''' Runs when the form is disposed; it only raises grp_date if the panel is still showing.
    ''' </summary>
    Private Sub frm_DirectorTuple_Disposed(sender As Object, e As EventArgs) Handles Me.Disposed
        If grp_date.Visible Then
            grp_date.BringToFront()
        End If
    End Sub
    Private Sub frm_DirectorTuple_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing

        Me.Dispose(False)
    End Sub
    ''' <summary>
    ''' Escape cancels an open date panel and unlocks the list and the Save button. If neither
    ''' pending date was set, either from the row or by moving a picker, the row is unchecked.
    ''' Because bEdited is False by then, LstDetail_ItemChecked also clears the row's date cells and
    ''' colours.
    ''' </summary>
    Private Sub frm_DirectorTuple_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        Try


            If e.KeyCode = Keys.Escape Then

                If grp_date.Visible = True Then
                    grp_date.Visible = False
                    grp_date.SendToBack()

                    btn_save.Enabled = True
                    LstDetail.Enabled = True

                    If Trim(sTodate) = "" And Trim(sfromdate) = "" Then
                        LstDetail.Items(irow).Checked = False
                    End If


                End If

            End If

        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Order matters: showgrid must fill dsCommon and ArrHistory before loadDetail reads them into
    ''' the list.
    ''' </summary>
    Private Sub frm_DirectorTuple_Load(sender As Object, e As EventArgs) Handles Me.Load
        Me.WindowState = FormWindowState.Maximized
        showgrid()
        loadDetail()
        dtp_br.Format = DateTimePickerFormat.Custom
        dtp_br.CustomFormat = ""
        dtp_bs.Format = DateTimePickerFormat.Custom
        dtp_bs.CustomFormat = ""
    End Sub
    ''' <summary>
    ''' Loads every table the form uses and builds ArrHistory. DoEvents lets the wait form paint
    ''' before the blocking queries start. The wait form is hidden after the Try, so it closes even
    ''' when a query fails and the error message is shown.
    ''' </summary>
    Private Sub showgrid()
        AppSettings.WaitForm = New frm_wait
        AppSettings.WaitForm.Show()
        Application.DoEvents()

        Call RS.InitialiseConn(AppSettings.Connection, AppSettings.ConnectionString & AppSettings.CompanyId & "", Application.StartupPath, 0)
        Dim sqlEx As String
        Dim strdDate As Double
        Dim CellIndex As Integer
        Dim slDate As SortedList


        Try
            sqlEx = ""

            dsCommon = New DataSet
            Call RS.GetDataSet(AppSettings.Connection, sqlEx, AppSettings.ConnectionStatus, dsCommon, "Tuple")

            Call RS.InitialiseConn(AppSettings.Connection, AppSettings.ConnectionString & AppSettings.CompanyId & "", Application.StartupPath, 0)
            sqlEx = ""
            Call RS.GetDataSet(AppSettings.Connection, sqlEx, AppSettings.ConnectionStatus, dsCommon, "Duration0")

            Call RS.InitialiseConn(AppSettings.Connection, AppSettings.ConnectionString & AppSettings.CompanyId & "", Application.StartupPath, 0)
            ' The PrevDate query is built from Column12 of the first three Duration0 rows. With
            ' fewer than three rows this line throws, the message box reports it, and PrevDate and
            ' ArrHistory are never built.
            sqlEx = "" & dsCommon.Tables("Duration0").Rows(0)("Column12") & "" & dsCommon.Tables("Duration0").Rows(1)("Column12") & "" & dsCommon.Tables("Duration0").Rows(2)("Column12") & ""

            Call RS.GetDataSet(AppSettings.Connection, sqlEx, AppSettings.ConnectionStatus, dsCommon, "PrevDate")


            ArrHistory = New ArrayList
            CellIndex = 1
            ' Each Duration0 row yields one SortedList of leaf entries found under its Column12
            ' value. The lists are added in row order, so ArrHistory(0) belongs to the first
            ' Duration0 row.
            For Each dtr As DataRow In dsCommon.Tables("Duration0").Rows
                strdDate = CDbl(dtr.Item("Column12"))
                slDate = New SortedList

                Call GetData(slDate, strdDate)

                CellIndex = CellIndex + 1

                ArrHistory.Add(slDate)
            Next
            ' LoadHistory depends on sColValue, which GetData has just filled for every Duration0
            ' row.
            Call LoadHistory()

        Catch ee As Exception
            MessageBox.Show(ee.Message)
        End Try
        AppSettings.WaitForm.Hide()
    End Sub
    ''' <summary>
    ''' Walks the parent/child rows of PrevDate depth first. Rows whose Column10 equals strdate are
    ''' children. A child whose Column12 is itself a parent is descended into instead of added, so
    ''' only leaves reach slLine. Example: with rows (Column10 100, Column12 200) and (200, 300), a
    ''' call with 100 recurses into 200 and adds key 300 with its Label3.
    ''' </summary>
    Private Sub GetData(ByVal slLine As SortedList, ByVal strdate As Double)
        Try


            ' The filter is built by concatenating the number into the expression text, so
            ' Column10 is matched by value.
            If (dsCommon.Tables("PrevDate").Select("Column10=" & strdate).Length) > 0 Then
                Dim drNew() As DataRow
                drNew = dsCommon.Tables("PrevDate").Select("Column10=" & strdate)

                For Each drSolo As DataRow In drNew

                    ' A child that has children of its own is expanded in place. Its leaves land
                    ' in the same slLine and are appended to sColValue in visiting order.
                    If dsCommon.Tables("PrevDate").Select("Column10=" & drSolo.Item("Column12")).Length > 0 Then
                        Call GetData(slLine, CDbl(drSolo.Item("Column12")))

                    ElseIf Not CStr(drSolo.Item("Label3")).Contains("") Then
                        ' SortedList.Add throws on a repeated key. The Catch below then ends this
                        ' call and skips the remaining siblings at this level, while the caller's
                        ' loop carries on.
                        slLine.Add(drSolo.Item("Column12"), drSolo.Item("Label3"))
                        sColValue = sColValue & drSolo.Item("Column12") & ""

                    End If


                Next
            End If
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Refreshes the history table from the keys gathered in sColValue. It runs once after showgrid
    ''' builds ArrHistory and again after every save. Errors are swallowed, and the table then keeps
    ''' whatever rows it already had.
    ''' </summary>
    Private Sub LoadHistory()
        Try
            Call RS.InitialiseConn(AppSettings.Connection, AppSettings.ConnectionString & AppSettings.CompanyId & "", Application.StartupPath, 0)
            ' Cuts sColValue at its last separator, dropping the trailing one that GetData appends
            ' after the final key.
            Dim sCols As String = sColValue.Substring(0, sColValue.LastIndexOf(""))
            Dim sqlEx As String = "" & sCols & ""
            ' The existing table is cleared before refilling, so only the new query's rows remain
            ' in it.
            If dsCommon.Tables.Contains("") Then
                dsCommon.Tables("").Clear()
            End If
            Call RS.GetDataSet(AppSettings.Connection, sqlEx, AppSettings.ConnectionStatus, dsCommon, "")
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Rebuilds LstDetail from Tables(0), one item per row, numbered from 1. Sub-items 1 to 3 come
    ''' from Column10 to Column12 and 4 to 6 from the next three columns. Sub-items 7 and 8 are date
    ''' cells filled from the history table.
    ''' </summary>
    Private Sub loadDetail()
        bEdited = True

        Dim strBrSdate As String
        Dim Item As ListViewItem = New ListViewItem
        Dim i As Integer
        Dim CellIndex As Integer = 1
        ' INo walks the history table by its Column10 value: the nth tuple row that receives a
        ' date is paired with the history row whose Column10 equals n.
        Dim INo As Integer = 1

        LstDetail.Items.Clear()

        Try
            If dsCommon.Tables(0).Rows.Count > 0 Then
                For i = 0 To dsCommon.Tables(0).Rows.Count - 1
                    strBrSdate = ""
                    ' The item text is the running number and counts as index 0, so the sub-item
                    ' indices used elsewhere (4, 7, 8, hindex+3) start after it.
                    Item = LstDetail.Items.Add(CStr(CellIndex))

                    Item.SubItems.Add(dsCommon.Tables(0).Rows(i)("Column10"))
                    Item.SubItems.Add(dsCommon.Tables(0).Rows(i)("Column11"))
                    Item.SubItems.Add(dsCommon.Tables(0).Rows(i)("Column12"))
                    Item.SubItems.Add(dsCommon.Tables(0).Rows(i)("이사회 이사선임일"))
                    Item.SubItems.Add(dsCommon.Tables(0).Rows(i)("이사회 이사해임일"))
                    Item.SubItems.Add(dsCommon.Tables(0).Rows(i)("제공예외 사외이사"))
                    Item.SubItems.Add("")
                    Item.SubItems.Add("")


                    If dsCommon.Tables(0).Rows(i)("이사회 이사선임일") = "" Then

                        Try
                            If dsCommon.Tables("").Rows.Count > 0 Then
                                ' If no history row matches INo, Select(...)(0) throws; the inner
                                ' Catch then leaves this row without a date and INo unchanged. The
                                ' date is taken unless Label12 equals both compared columns.
                                If dsCommon.Tables("").Select("Column10=" & INo & "")(0)("Label12") <> dsCommon.Tables(0).Rows(i)("Column10") Or dsCommon.Tables("").Select("Column10=" & INo & "")(0)("Label12") <> dsCommon.Tables(0).Rows(i)("제공예외 사외이사") Then

                                    If dsCommon.Tables("").Select("Column10=" & INo & "").Length > 0 Then
                                        strBrSdate = CStr(dsCommon.Tables("").Select("Column10=" & INo & "")(0)("Label12"))
                                    End If

                                    If strBrSdate <> "" Then
                                        ' The history table stores dates as numbers. NumberToDate
                                        ' turns them back into dates, and the short date string
                                        ' shown here is what btn_save later parses with CDate and
                                        ' converts again with DateToNumber.
                                        strBrSdate = WebControlCS.UtilHelper.NumberToDate(strBrSdate).ToShortDateString()

                                        Item.SubItems(7).Text = strBrSdate

                                        Item.Checked = True
                                        ' Dated rows are checked and drawn in the same highlight
                                        ' colour that btn_Ok uses; unchecking a row restores the
                                        ' system colours.
                                        Item.ForeColor = System.Drawing.Color.FromArgb(CType(CType(38, Byte), Integer), CType(CType(99, Byte), Integer), CType(CType(116, Byte), Integer))
                                        Item.BackColor = System.Drawing.Color.FromArgb(CType(CType(38, Byte), Integer), CType(CType(99, Byte), Integer), CType(CType(116, Byte), Integer))

                                        ' INo advances only when a date was written, so the next
                                        ' dated row pairs with the next history row.
                                        INo = INo + 1
                                    End If
                                End If
                            End If
                        Catch ex As Exception
                        End Try

                    ElseIf dsCommon.Tables(0).Rows(i)("이사회 이사선임일") = "" Then

                        Try
                            If dsCommon.Tables("").Select("")(0)("Label12") = dsCommon.Tables(0).Rows(i)("제공예외 사외이사") Then
                                strBrSdate = CStr(dsCommon.Tables("").Select("")(0)("Label12"))

                                If strBrSdate <> "" Then
                                    strBrSdate = WebControlCS.UtilHelper.NumberToDate(strBrSdate).ToShortDateString()

                                    Item.SubItems(7).Text = strBrSdate
                                    Item.Checked = True

                                    Item.ForeColor = System.Drawing.Color.FromArgb(CType(CType(38, Byte), Integer), CType(CType(99, Byte), Integer), CType(CType(116, Byte), Integer))
                                    Item.BackColor = System.Drawing.Color.FromArgb(CType(CType(38, Byte), Integer), CType(CType(99, Byte), Integer), CType(CType(116, Byte), Integer))
                                End If
                            End If
                        Catch ex As Exception
                        End Try
                    Else

                        ' ssDate1 records whether either date cell was filled, so INo advances
                        ' once per row even when both cells get a date.
                        Dim ssDate1 As Boolean = False

                        Try
                            If dsCommon.Tables("").Rows.Count > 0 Then

                                If dsCommon.Tables("").Select("Column10=" & INo & "")(0)("Label12") <> dsCommon.Tables(0).Rows(i)("Column10") Or dsCommon.Tables("").Select("Column10=" & INo & "")(0)("Label12") <> dsCommon.Tables(0).Rows(i)("이사회 이사해임일") Then

                                    If dsCommon.Tables("").Select("Column10=" & INo & "").Length > 0 Then
                                        strBrSdate = CStr(dsCommon.Tables("").Select("Column10=" & INo & "")(0)("Label12"))
                                    End If
                                    If strBrSdate <> "" Then
                                        strBrSdate = WebControlCS.UtilHelper.NumberToDate(strBrSdate).ToShortDateString()
                                        Item.SubItems(7).Text = strBrSdate
                                        ' Reset so that the second read below starts from a blank
                                        ' value and its test reflects only that read.
                                        strBrSdate = ""

                                        ssDate1 = True

                                        Item.ForeColor = System.Drawing.Color.FromArgb(CType(CType(38, Byte), Integer), CType(CType(99, Byte), Integer), CType(CType(116, Byte), Integer))
                                        Item.BackColor = System.Drawing.Color.FromArgb(CType(CType(38, Byte), Integer), CType(CType(99, Byte), Integer), CType(CType(116, Byte), Integer))
                                        Item.Checked = True
                                    End If

                                    If dsCommon.Tables("").Select("Column10=" & INo & "").Length > 0 Then
                                        strBrSdate = CStr(dsCommon.Tables("").Select("Column10=" & INo & "")(0)("Label12"))
                                    End If

                                    If strBrSdate <> "" Then
                                        strBrSdate = WebControlCS.UtilHelper.NumberToDate(strBrSdate).ToShortDateString()
                                        Item.SubItems(8).Text = strBrSdate
                                        Item.Checked = True

                                        Item.ForeColor = System.Drawing.Color.FromArgb(CType(CType(38, Byte), Integer), CType(CType(99, Byte), Integer), CType(CType(116, Byte), Integer))
                                        Item.BackColor = System.Drawing.Color.FromArgb(CType(CType(38, Byte), Integer), CType(CType(99, Byte), Integer), CType(CType(116, Byte), Integer))

                                        ssDate1 = True
                                    End If

                                End If
                            Else
                                Item.SubItems.Add("")
                                Item.SubItems.Add("")
                            End If
                        Catch ex As Exception
                        End Try

                        If ssDate1 Then
                            INo = INo + 1
                        End If
                    End If
                    CellIndex = CellIndex + 1
                Next
            End If

            ' Only from here on do check changes made by the user reach LstDetail_ItemChecked.
            bEdited = False

        Catch ex As Exception
        End Try


    End Sub
    ''' <summary>
    ''' Writes the list back. SetDataNow runs first. Each item is then routed on the text of
    ''' sub-item 4 into one of three write patterns, and the history table is reloaded at the end. A
    ''' failed statement is reported and the loop continues. The success message appears regardless,
    ''' and the list is not rebuilt, so it keeps the user's entries.
    ''' </summary>
    Private Sub btn_save_Click(sender As Object, e As EventArgs) Handles btn_save.Click
        ' prevID is advanced before a dated row's statements, so the first such row writes 10001,
        ' the second 10002, and so on. All statements for one row share its value.
        Dim prevID As Integer = 10000
        Dim hindex As Integer
        Dim strSqlEx As String
        Dim vsdate As String
        Dim Item As ListViewItem
        Try

            Item = New ListViewItem
            Call SetDataNow()
            For Each Item In LstDetail.Items

                Call RS.InitialiseConn(AppSettings.Connection, AppSettings.ConnectionString & AppSettings.CompanyId & "", Application.StartupPath, 0)

                If Item.SubItems(4).Text.Contains("") Then

                    If Trim(Item.SubItems(7).Text) <> "" Then


                        ' Incremented whenever sub-item 7 holds a date, even if the item is
                        ' unchecked and nothing gets written.
                        prevID = prevID + 1
                        Dim slsubline As SortedList
                        Dim slsub As SortedList

                        slsubline = New SortedList
                        ' ArrHistory(0) holds the leaf entries for the first Duration0 row; this
                        ' pattern writes one statement per entry.
                        slsub = ArrHistory(0)

                        Dim dayenum As IEnumerator
                        Dim historydayEnum As IEnumerator

                        ' The Keys and Values of a SortedList enumerate in the same sorted order,
                        ' so advancing both enumerators together keeps each key with its own
                        ' value.
                        dayenum = slsub.Keys.GetEnumerator
                        historydayEnum = slsub.Values.GetEnumerator

                        For hindex = 0 To slsub.Count - 1
                            ' Each leaf has its own Try, so one failing leaf, such as an
                            ' unparsable date or an index past the item's sub-items, is skipped
                            ' without stopping the others.
                            Try
                                Dim daydateNew As Boolean = dayenum.MoveNext
                                Dim nextDateNew As Boolean = historydayEnum.MoveNext

                                ' Depending on the leaf's Label3 value, the written value is one
                                ' of three things: sub-item 7 converted back to its stored number,
                                ' sub-item 8 as displayed, or the sub-item at position hindex+3.
                                ' For example, leaf 2 reads sub-item 5.
                                If CStr(historydayEnum.Current).Contains("") Then
                                    vsdate = CStr(WebControlCS.UtilHelper.DateToNumber(CDate(Item.SubItems(7).Text)))
                                ElseIf CStr(historydayEnum.Current).Contains("") Then
                                    vsdate = Item.SubItems(8).Text
                                Else
                                    vsdate = Item.SubItems(hindex + 3).Text
                                End If

                                If Item.Checked Then

                                    ' The statement is built from Column12 of the first Duration0
                                    ' row, the row's prevID, the leaf key and label, the chosen
                                    ' value and AppSettings.Original.
                                    strSqlEx = "" & dsCommon.Tables("Duration0").Rows(0)("Column12") & "" & prevID & "" & dayenum.Current & "" & historydayEnum.Current & "" & vsdate & "" & AppSettings.Original & ""

                                    ' Success means exactly one affected row and a blank
                                    ' ConnectionStatus. Anything else shows the status and moves
                                    ' on.
                                    If Not (RS.ExecuteNonQueryNew(AppSettings.Connection, strSqlEx, AppSettings.ConnectionStatus, Nothing) = 1 And Trim(AppSettings.ConnectionStatus) = "") Then
                                        MessageBox.Show(AppSettings.ConnectionStatus)
                                    End If

                                End If
                            Catch ex As Exception
                            End Try
                        Next

                    End If

                ElseIf Item.SubItems(4).Text.Contains("") Then
                    If Trim(Item.SubItems(7).Text) <> "" Then

                        If Item.Checked Then
                            strSqlEx = "" & Trim(Item.SubItems(1).Text) & "" & Trim(Item.SubItems(2).Text) & "" & Trim(Item.SubItems(3).Text) & "" & AppSettings.Original & ""

                            If Not (RS.ExecuteNonQueryNew(AppSettings.Connection, strSqlEx, AppSettings.ConnectionStatus, Nothing) = 1 And Trim(AppSettings.ConnectionStatus) = "") Then
                                MessageBox.Show(AppSettings.ConnectionStatus)
                            End If

                            Call RS.InitialiseConn(AppSettings.Connection, AppSettings.ConnectionString & AppSettings.CompanyId & "", Application.StartupPath, 0)
                            strSqlEx = "" & Trim(Item.SubItems(7).Text) & "" & AppSettings.Original & ""

                            If Not (RS.ExecuteNonQueryNew(AppSettings.Connection, strSqlEx, AppSettings.ConnectionStatus, Nothing) = 1 And Trim(AppSettings.ConnectionStatus) = "") Then
                                MessageBox.Show(AppSettings.ConnectionStatus)
                            End If

                            Call RS.InitialiseConn(AppSettings.Connection, AppSettings.ConnectionString & AppSettings.CompanyId & "", Application.StartupPath, 0)
                            strSqlEx = "" & CStr(WebControlCS.UtilHelper.DateToNumber(CDate(Item.SubItems(7).Text))) & "" & AppSettings.Original & ""

                            If Not (RS.ExecuteNonQueryNew(AppSettings.Connection, strSqlEx, AppSettings.ConnectionStatus, Nothing) = 1 And Trim(AppSettings.ConnectionStatus) = "") Then
                                MessageBox.Show(AppSettings.ConnectionStatus)
                            End If
                        End If

                    End If

                Else

                    ' vstrdate notes that prevID was already advanced for sub-item 7, so a row
                    ' with both dates writes both groups under one prevID. A row with only
                    ' sub-item 8 advances prevID at the second group instead.
                    Dim vstrdate As Boolean = False

                    If Trim(Item.SubItems(7).Text) <> "" Then
                        vstrdate = True
                        prevID = prevID + 1

                        Dim slsubline As SortedList = New SortedList
                        ' Sub-item 7 writes in this pattern use ArrHistory(1), the leaves of the
                        ' second Duration0 row.
                        Dim slsub As SortedList = ArrHistory(1)

                        Dim dayenum As IEnumerator = slsub.Keys.GetEnumerator
                        Dim historydayEnum As IEnumerator = slsub.Values.GetEnumerator

                        For hindex = 0 To slsub.Count - 1
                            Try
                                Dim daydateNew As Boolean = dayenum.MoveNext
                                Dim nextDateNew As Boolean = historydayEnum.MoveNext

                                If CStr(historydayEnum.Current).Contains("") Then
                                    vsdate = CStr(WebControlCS.UtilHelper.DateToNumber(CDate(Item.SubItems(7).Text)))
                                Else
                                    vsdate = Item.SubItems(hindex + 3).Text
                                End If

                                If Item.Checked Then
                                    strSqlEx = "" & dsCommon.Tables("Duration0").Rows(0)("Column12") & "" & prevID & "" & dayenum.Current & "" & historydayEnum.Current & "" & vsdate & "" & AppSettings.Original & ""

                                    If Not (RS.ExecuteNonQueryNew(AppSettings.Connection, strSqlEx, AppSettings.ConnectionStatus, Nothing) = 1 And Trim(AppSettings.ConnectionStatus) = "") Then
                                        MessageBox.Show(AppSettings.ConnectionStatus)
                                    End If
                                End If
                            Catch ex As Exception
                            End Try
                        Next


                    End If
                    ' Sub-item 8 writes use ArrHistory(2), and positional leaves start at sub-item
                    ' 5 instead of 3. This loop has no Item.Checked test, so it writes whenever
                    ' sub-item 8 holds text.
                    If Trim(Item.SubItems(8).Text) <> "" Then


                        If Not vstrdate Then
                            prevID = prevID + 1
                        End If

                        Dim slsubline As SortedList = New SortedList
                        Dim slsub As SortedList = ArrHistory(2)

                        Dim dayenum As IEnumerator = slsub.Keys.GetEnumerator
                        Dim historydayEnum As IEnumerator = slsub.Values.GetEnumerator

                        For hindex = 0 To slsub.Count - 1
                            Try
                                Dim daydateNew As Boolean = dayenum.MoveNext
                                Dim nextDateNew As Boolean = historydayEnum.MoveNext

                                If CStr(historydayEnum.Current).Contains("") Then
                                    vsdate = CStr(WebControlCS.UtilHelper.DateToNumber(CDate(Item.SubItems(8).Text)))
                                Else
                                    vsdate = Item.SubItems(hindex + 5).Text
                                End If

                                strSqlEx = "" & dsCommon.Tables("Duration0").Rows(0)("Column12") & "" & prevID & "" & dayenum.Current & "" & historydayEnum.Current & "" & vsdate & "" & AppSettings.Original & ""

                                If Not (RS.ExecuteNonQueryNew(AppSettings.Connection, strSqlEx, AppSettings.ConnectionStatus, Nothing) = 1 And Trim(AppSettings.ConnectionStatus) = "") Then
                                    MessageBox.Show(AppSettings.ConnectionStatus)
                                End If
                            Catch ex As Exception
                            End Try
                        Next


                    End If

                End If

            Next

            ' The history table is reloaded so it reflects the rows just written; the list is left
            ' as the user edited it.
            Call LoadHistory()
            MessageBox.Show("변경된 데이타가 적용되었습니다.")

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try


    End Sub
    ''' <summary>
    ''' Issues one statement per leaf key of each of the three ArrHistory lists, in sorted key
    ''' order, then one final statement, all before btn_save writes any item. A failed statement
    ''' only shows ConnectionStatus. An exception, such as ArrHistory having fewer than three
    ''' entries, silently ends the rest of the sequence.
    ''' </summary>
    Private Sub SetDataNow()

        Dim slsubname As SortedList = New SortedList
        Try
            Dim strSqlEx As String
            Dim subdayenum As IEnumerator = CType(ArrHistory(0), SortedList).Keys.GetEnumerator

            Do While subdayenum.MoveNext
                Call RS.InitialiseConn(AppSettings.Connection, AppSettings.ConnectionString & AppSettings.CompanyId & "", Application.StartupPath, 0)
                strSqlEx = "" & subdayenum.Current
                If Not (RS.ExecuteNonQueryNew(AppSettings.Connection, strSqlEx, AppSettings.ConnectionStatus, Nothing) = 1 And Trim(AppSettings.ConnectionStatus) = "") Then
                    MessageBox.Show(AppSettings.ConnectionStatus)
                End If
            Loop

            Dim slsub2 As SortedList = New SortedList
            subdayenum = CType(ArrHistory(1), SortedList).Keys.GetEnumerator

            Do While subdayenum.MoveNext
                Call RS.InitialiseConn(AppSettings.Connection, AppSettings.ConnectionString & AppSettings.CompanyId & "", Application.StartupPath, 0)
                strSqlEx = "" & subdayenum.Current
                If Not (RS.ExecuteNonQueryNew(AppSettings.Connection, strSqlEx, AppSettings.ConnectionStatus, Nothing) = 1 And Trim(AppSettings.ConnectionStatus) = "") Then
                    MessageBox.Show(AppSettings.ConnectionStatus)
                End If
            Loop

            Dim slsub3 As SortedList = New SortedList
            subdayenum = CType(ArrHistory(2), SortedList).Keys.GetEnumerator

            Do While subdayenum.MoveNext
                Call RS.InitialiseConn(AppSettings.Connection, AppSettings.ConnectionString & AppSettings.CompanyId & "", Application.StartupPath, 0)
                strSqlEx = "" & subdayenum.Current
                If Not (RS.ExecuteNonQueryNew(AppSettings.Connection, strSqlEx, AppSettings.ConnectionStatus, Nothing) = 1 And Trim(AppSettings.ConnectionStatus) = "") Then
                    MessageBox.Show(AppSettings.ConnectionStatus)
                End If
            Loop

            Call RS.InitialiseConn(AppSettings.Connection, AppSettings.ConnectionString & AppSettings.CompanyId & "", Application.StartupPath, 0)
            strSqlEx = ""
            If Not (RS.ExecuteNonQueryNew(AppSettings.Connection, strSqlEx, AppSettings.ConnectionStatus, Nothing) = 1 And Trim(AppSettings.ConnectionStatus) = "") Then
                MessageBox.Show(AppSettings.ConnectionStatus)
            End If

        Catch ex As Exception
        End Try


    End Sub

    ''' <summary>
    ''' Checking an item by hand opens the date panel for it and locks the list and Save until OK or
    ''' Escape. Unchecking clears its two date cells and restores the default colours. Calls that
    ''' arrive while bEdited is True are ignored.
    ''' </summary>
    Private Sub LstDetail_ItemChecked(sender As Object, e As ItemCheckedEventArgs) Handles LstDetail.ItemChecked
        Try


            If bEdited Then
                Exit Sub
            End If

            If e.Item.Checked Then

                irow = e.Item.Index

                ' Showing grp_date raises its VisibleChanged event, which resets the two check
                ' boxes to their defaults.
                grp_date.Visible = True

                grp_date.Location = New Point(13, 41)
                grp_date.BringToFront()
                btn_save.Enabled = False

                ' The row's current dates become the pending ones, so OK keeps them unless a
                ' picker is moved.
                sfromdate = e.Item.SubItems(7).Text
                sTodate = e.Item.SubItems(8).Text

                LstDetail.Enabled = False
            Else
                e.Item.SubItems(7).Text = ""
                e.Item.SubItems(8).Text = ""
                e.Item.ForeColor = SystemColors.WindowText
                e.Item.BackColor = SystemColors.Window
            End If
        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Applies the pending dates to row irow and closes the panel. At least one of the two check
    ''' boxes must be on. Blank pending dates take the pickers' current values, so pressing OK
    ''' without touching a picker still sets a date.
    ''' </summary>
    Private Sub btn_Ok_Click(sender As Object, e As EventArgs) Handles btn_Ok.Click
        Try

            ' Checked is Boolean, and comparing it with 0 treats False as 0, so this test fires
            ' only when both boxes are off.
            If chk_Balsheet.Checked = 0 And chk_BRep.Checked = 0 Then
                MessageBox.Show("재무제표 혹은 주주총회보고일 체크하세요.", "DateTuple", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End If

            If Trim(sfromdate) = "" Then

                sfromdate = dtp_bs.Value.ToShortDateString()

            End If

            If Trim(sTodate) = "" Then
                sTodate = dtp_br.Value.ToShortDateString()

            End If

            ' The first two routes on sub-item 4 set only the sub-item 7 date. Other rows ask for
            ' confirmation and use the check boxes to choose which of sub-items 7 and 8 to fill,
            ' blanking the other.
            If LstDetail.Items(irow).SubItems(4).Text = "" Then
                LstDetail.Items(irow).SubItems(7).Text = sfromdate
                LstDetail.Items(irow).Checked = True
                LstDetail.Items(irow).ForeColor = System.Drawing.Color.FromArgb(CType(CType(38, Byte), Integer), CType(CType(99, Byte), Integer), CType(CType(116, Byte), Integer))
                LstDetail.Items(irow).BackColor = System.Drawing.Color.FromArgb(CType(CType(38, Byte), Integer), CType(CType(99, Byte), Integer), CType(CType(116, Byte), Integer))

            ElseIf LstDetail.Items(irow).SubItems(4).Text = "" Then
                LstDetail.Items(irow).SubItems(7).Text = sfromdate
                LstDetail.Items(irow).Checked = True
                LstDetail.Items(irow).ForeColor = System.Drawing.Color.FromArgb(CType(CType(38, Byte), Integer), CType(CType(99, Byte), Integer), CType(CType(116, Byte), Integer))
                LstDetail.Items(irow).BackColor = System.Drawing.Color.FromArgb(CType(CType(38, Byte), Integer), CType(CType(99, Byte), Integer), CType(CType(116, Byte), Integer))

            Else
                ' The prompt shows sub-items 4 to 6 of the row. Answering No leaves the row's
                ' dates as they were, though the row keeps the highlight colour set just below.
                Dim str7, str8, strBday As String
                str7 = LstDetail.Items(irow).SubItems(4).Text
                str8 = LstDetail.Items(irow).SubItems(5).Text
                strBday = LstDetail.Items(irow).SubItems(6).Text

                LstDetail.Items(irow).ForeColor = System.Drawing.Color.FromArgb(CType(CType(38, Byte), Integer), CType(CType(99, Byte), Integer), CType(CType(116, Byte), Integer))
                LstDetail.Items(irow).BackColor = System.Drawing.Color.FromArgb(CType(CType(38, Byte), Integer), CType(CType(99, Byte), Integer), CType(CType(116, Byte), Integer))

                If chk_Balsheet.Checked And chk_BRep.Checked Then
                    If MessageBox.Show(str7 & "" & str8 & "" & strBday & vbTab & "Row로 날자 변경하시겠습니까?", "DateTuple", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                        LstDetail.Items(irow).SubItems(7).Text = sfromdate
                        LstDetail.Items(irow).SubItems(8).Text = sTodate
                        LstDetail.Items(irow).Checked = True
                    End If
                ElseIf chk_Balsheet.Checked Then
                    If MessageBox.Show(str7 & "" & str8 & "" & strBday & vbTab & "Row로 날자 변경하시겠습니까?", "DateTuple", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                        LstDetail.Items(irow).SubItems(7).Text = sfromdate
                        LstDetail.Items(irow).SubItems(8).Text = ""
                        LstDetail.Items(irow).Checked = True
                    End If
                ElseIf chk_BRep.Checked Then
                    If MessageBox.Show(str7 & "" & str8 & "" & strBday & vbTab & "Row로 날자 변경하시겠습니까?", "DateTuple", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                        LstDetail.Items(irow).SubItems(7).Text = ""
                        LstDetail.Items(irow).SubItems(8).Text = sTodate
                        LstDetail.Items(irow).Checked = True
                    End If
                Else
                    LstDetail.Items(irow).Checked = False
                    LstDetail.Items(irow).ForeColor = SystemColors.WindowText
                    LstDetail.Items(irow).BackColor = SystemColors.Window
                End If
            End If

            ' The pending dates are cleared so the next opened row starts from its own cells, and
            ' the list and Save are unlocked again.
            sfromdate = ""
            sTodate = ""

            grp_date.Visible = False
            grp_date.SendToBack()
            LstDetail.Enabled = True
            btn_save.Enabled = True
        Catch ex As Exception
        End Try

    End Sub
    ''' <summary>
    ''' Every picker move updates the pending date directly, which is why Escape keeps a row checked
    ''' once a picker has been changed.
    ''' </summary>
    Private Sub dtp_br_ValueChanged(sender As Object, e As EventArgs) Handles dtp_br.ValueChanged

        sTodate = dtp_br.Value.ToShortDateString()

    End Sub
    Private Sub dtp_bs_ValueChanged(sender As Object, e As EventArgs) Handles dtp_bs.ValueChanged

        sfromdate = dtp_bs.Value.ToShortDateString()

        ' Stops the end picker from being set earlier than the start picker's date.
        dtp_br.MinDate = dtp_bs.Value

    End Sub

    Private Sub GradientPanel1_Disposed(sender As Object, e As EventArgs) Handles GradientPanel1.Click


    End Sub

    ''' <summary>
    ''' Closing goes through FormClosing, which disposes the form.
    ''' </summary>
    Private Sub btn_close_Click(sender As Object, e As EventArgs) Handles btn_close.Click

        Me.Close()

    End Sub

    Private Sub GradientPanel1_KeyDown(sender As Object, e As EventArgs) Handles GradientPanel1.KeyDown

    End Sub

    ''' <summary>
    ''' Runs on both show and hide, so each opening of the panel starts with only chk_Balsheet
    ''' checked.
    ''' </summary>
    Private Sub grp_date_VisibleChanged(sender As Object, e As EventArgs) Handles grp_date.VisibleChanged

        chk_Balsheet.Checked = True
        chk_BRep.Checked = False
    End Sub
End Class
