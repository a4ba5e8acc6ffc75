' Lists the differences held in DiffList as rows of a checkable list, lets the user tick rows by
' difference type, and writes the chosen corrections to the company's Access database and to the
' mapping spreadsheet. Load fills the type filter and calls LoadErrorList, which places each
' difference at fixed column positions that Btn_Apply later reads back by index, so the two must
' change together. Btn_Apply runs its SQL through the RemoteServer field, queues relation strings
' in DictInsertQue and replays them onto the spreadsheet. FormClosing exports the active sheet to
' Result.xml only when that queue is non-empty. Option Compare Text makes every string =
' comparison in this class case-insensitive, including the filter's match on the type column.
Option Compare Text

Imports System.Data.OleDb
Imports System.Windows
Imports App
Imports RemoteClass
Imports WebControlCS

Public Class Frm_ErrorDescription

    ''' <summary>
    ''' Database file path handed to InitialiseConn. Btn_Apply rebuilds it on each run from the
    ''' online or offline base setting plus the company id and ".mdb".
    ''' </summary>
    Dim TaxonomyPath As String = ""
    Dim BsCon As OleDbConnection
    Dim BsCom As OleDbCommand
    ''' <summary>
    ''' Relation strings queued by Btn_Apply under keys 0, 1, 2 and so on, in the order they were
    ''' added. Each apply replaces it with a new table, so FormClosing only sees what the last apply
    ''' queued.
    ''' </summary>
    Dim DictInsertQue As New Hashtable
    ''' <summary>
    ''' Runs every SQL statement on this form. Btn_Apply calls InitialiseConn before the statements
    ''' it sends for each row.
    ''' </summary>
    Private _Comspre As New RemoteServer
    ''' <summary>
    ''' Column that was last clicked for sorting, starting at 0. Btn_Apply declares its own local
    ''' iCount, so applying never changes this field.
    ''' </summary>
    Dim iCount As Integer

    Public Sub SendOption()
        Dim fr As New FormResizer.FormResizer
        fr.ResizeForm(Me, 873, 875)
    End Sub


    ''' <summary>
    ''' Saves the spreadsheet only after an apply has queued at least one relation.
    ''' DictInsertQue.Count is converted to Boolean, so any non-zero count passes the check.
    ''' </summary>
    Private Sub Frm_ErrorDescription_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        If DictInsertQue.Count Then
            Try
                If Not IO.Directory.Exists(AppPaths2.XbrlFolder & "\Result\" & AppSettings.CompanyId) Then
                    Dim dir As IO.DirectoryInfo = IO.Directory.CreateDirectory(AppPaths2.XbrlFolder & "\Result\" & AppSettings.CompanyId)
                End If

                ' Any earlier Result.xml is deleted first, so the export always writes a new file
                ' for this company.
                If IO.File.Exists(AppPaths2.XbrlFolder & "\Result\" & AppSettings.CompanyId & "\Result.xml") Then
                    System.IO.File.Delete(AppPaths2.XbrlFolder & "\Result\" & AppSettings.CompanyId & "\Result.xml")
                End If

                ' Exports only the active sheet of the mapping spreadsheet, which by now holds the
                ' relation updates that Btn_Apply replayed onto it.
                BrasatiaDownload.Ext.Save(FormRegistry.TagMapNodesForm.AxSpreadsheet2, AppPaths2.XbrlFolder & "\Result\" & AppSettings.CompanyId & "\Result.xml", OWC11.SheetExportActionEnum.ActionSheetActive, OWC11.SheetExportFormat.ExportXML)

            Catch ex As Exception
                ' Any failure here, whether creating the folder, deleting the file or exporting,
                ' shows one generic message. The close still goes ahead because e.Cancel is never
                ' set.
                Dim msg As DialogResult = MessageBox.Show("Update Failed")
            End Try
        End If
    End Sub


    Private Sub Frm_ErrorDescription_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' Clearing only when there are more than seven entries stops a reopened form from stacking
        ' a second set of filter choices on top of the first.
        If CBoxTypeChange.Items.Count > 7 Then
            CBoxTypeChange.Items.Clear()
        End If
        ' Filter positions 1 to 7 line up with DiffType values 1 to 7, and 0 means every row.
        ' Entries 6 and 7 show wording that differs from GetErrorTypeText, but the filter compares
        ' against the GetErrorTypeText wording.
        CBoxTypeChange.Items.Insert(0, "All")
        CBoxTypeChange.Items.Insert(1, "Missing Item")
        CBoxTypeChange.Items.Insert(2, "Labels not Matching by Value")
        CBoxTypeChange.Items.Insert(3, "Labels not Matching by Sign")
        CBoxTypeChange.Items.Insert(4, "Values not Match")
        CBoxTypeChange.Items.Insert(5, "Extra Items")
        CBoxTypeChange.Items.Insert(6, "Presentation missing")
        CBoxTypeChange.Items.Insert(7, "Calculation missing")

        ' The list has to be built before the user can filter, because the filter reads the type
        ' text that this call writes into column 11.
        LoadErrorList()

    End Sub

    ''' <summary>
    ''' Builds one list row per DiffList entry, in DiffList order. Relation strings have the form
    ''' sheet!row,column. For example, "3!12,4" gives sheet 3, row 12, column 4. The resulting
    ''' columns are: 0 sheet name, 1 row, 2 second row, 3 blank, 4 to 7 amounts, 8 and 9 labels, 10
    ''' year text, 11 type text, 12 U_ID, 13 Year, 14 DiffType, 15 to 20 the six relations, and 21
    ''' the DiffList index.
    ''' </summary>
    Private Sub LoadErrorList()
        Dim diff As cls_Diff
        Dim info As SheetInfo
        Dim relCYAT, relCYLT, relCYLS, relCYAS As String
        ' These are declared once for the whole loop, not per entry. Each one is set only when its
        ' relation string is non-empty.
        Dim cyAsRow, sheetIndex, rowNo, cyLsRow As Integer
        Try
            Dim index As Integer = 0
            ListView1.Items.Clear()
            For index = 0 To DiffList.Count - 1
                diff = CType(DiffList(index), cls_Diff)
                relCYAT = diff.Relation_CYAT
                relCYLT = diff.Relation_CYLT
                ' Only types 5 and above show a second row number, so the CYAS and CYLS rows are
                ' parsed only for those types.
                If diff.DiffType >= 5 Then
                    relCYAS = diff.Relation_CYAS
                    relCYLS = diff.Relation_CYLS
                    If relCYAS <> "" Then
                        ' Takes the text between "!" and ",". For example, "2!15,3" gives row 15.
                        ' A relation without "!" fails on the index, and the Catch at the end of
                        ' the method handles it.
                        cyAsRow = CInt(relCYAS.Split("!"c)(1).Split(","c)(0))
                    End If
                    If relCYLS <> "" Then
                        cyLsRow = CInt(relCYLS.Split("!"c)(1).Split(","c)(0))
                    End If
                End If
                Dim item As ListViewItem
                ' From CYAT only the sheet index is used. The row and column are parsed but then
                ' discarded.
                If relCYAT <> "" Then
                    Dim parts() As String = relCYAT.Split("!"c)
                    Dim cell() As String = parts(1).Split(","c)
                    Dim cellRow As Integer = CInt(cell(0))
                    Dim cellColumn As Integer = CInt(cell(1))
                    sheetIndex = CInt(parts(0))
                End If
                ' CYLT is parsed after CYAT, so when both are present its sheet index wins, and
                ' its row becomes the row shown in column 1.
                If relCYLT <> "" Then
                    Dim parts() As String = relCYLT.Split("!"c)
                    Dim cell() As String = parts(1).Split(","c)
                    rowNo = CInt(cell(0))
                    Dim cellColumn As Integer = CInt(cell(1))
                    sheetIndex = CInt(parts(0))
                End If
                ' Looks up the sheet by its parsed index. When there is no SheetInfo entry for it,
                ' the row is labelled "Sheet" plus the index instead.
                info = CType(SheetInfoTable(sheetIndex), SheetInfo)
                item = New ListViewItem()
                If info IsNot Nothing Then
                    item = ListView1.Items.Add(info.SheetName)
                    If diff.DiffType = 1 Then
                        ' Items(index) is the row just added, because the list was cleared and
                        ' each loop pass adds exactly one row. Types 1 to 3 are coral, 4 sky blue,
                        ' 5 green, 6 plum, 7 orange and 8 khaki.
                        ListView1.Items(index).BackColor = Color.LightCoral
                        item.SubItems.Add(CStr(rowNo))
                        item.SubItems.Add("")
                        item.SubItems.Add("")
                        item.SubItems.Add(CStr(diff.Amount_CYT))
                        item.SubItems.Add(CStr(diff.Amount_CYS))
                        item.SubItems.Add(CStr(diff.Amount_PYT))
                        item.SubItems.Add(CStr(diff.Amount_PYS))
                        item.SubItems.Add(diff.Label_T)
                        item.SubItems.Add(diff.Label_S)
                    ElseIf diff.DiffType = 2 Then
                        ListView1.Items(index).BackColor = Color.LightCoral
                        item.SubItems.Add(CStr(rowNo))
                        item.SubItems.Add("")
                        item.SubItems.Add("")
                        item.SubItems.Add(CStr(diff.Amount_CYT))
                        item.SubItems.Add(CStr(diff.Amount_CYS))
                        item.SubItems.Add(CStr(diff.Amount_PYT))
                        item.SubItems.Add(CStr(diff.Amount_PYS))
                        item.SubItems.Add(diff.Label_T)
                        item.SubItems.Add(diff.Label_S)
                    ElseIf diff.DiffType = 3 Then
                        ListView1.Items(index).BackColor = Color.LightCoral
                        item.SubItems.Add(CStr(rowNo))
                        item.SubItems.Add("")
                        item.SubItems.Add("")
                        item.SubItems.Add(CStr(diff.Amount_CYT))
                        item.SubItems.Add(CStr(diff.Amount_CYS))
                        item.SubItems.Add(CStr(diff.Amount_PYT))
                        item.SubItems.Add(CStr(diff.Amount_PYS))
                        item.SubItems.Add(diff.Label_T)
                        item.SubItems.Add(diff.Label_S)
                    ElseIf diff.DiffType = 4 Then
                        ListView1.Items(index).BackColor = Color.LightSkyBlue
                        item.SubItems.Add(CStr(rowNo))
                        item.SubItems.Add("")
                        item.SubItems.Add("")
                        item.SubItems.Add(CStr(diff.Amount_CYT))
                        item.SubItems.Add(CStr(diff.Amount_CYS))
                        item.SubItems.Add(CStr(diff.Amount_PYT))
                        item.SubItems.Add(CStr(diff.Amount_PYS))
                        item.SubItems.Add(diff.Label_T)
                        item.SubItems.Add(diff.Label_S)
                    ElseIf diff.DiffType = 5 Then
                        ListView1.Items(index).BackColor = Color.LightGreen
                        item.SubItems.Add(CStr(rowNo))
                        ' For types 5 and 6, column 2 holds the row taken from the CYLS relation.
                        item.SubItems.Add(CStr(cyLsRow))
                        item.SubItems.Add("")
                        item.SubItems.Add(CStr(diff.Amount_CYT))
                        item.SubItems.Add(CStr(diff.Amount_CYS))
                        item.SubItems.Add(CStr(diff.Amount_PYT))
                        item.SubItems.Add(CStr(diff.Amount_PYS))
                        item.SubItems.Add(diff.Label_T)
                        item.SubItems.Add(diff.Label_S)
                    ElseIf diff.DiffType = 6 Then
                        ListView1.Items(index).BackColor = Color.Plum
                        item.SubItems.Add(CStr(rowNo))
                        item.SubItems.Add(CStr(cyLsRow))
                        item.SubItems.Add("")
                        item.SubItems.Add(CStr(diff.Amount_CYT))
                        item.SubItems.Add(CStr(diff.Amount_CYS))
                        item.SubItems.Add(CStr(diff.Amount_PYT))
                        item.SubItems.Add(CStr(diff.Amount_PYS))
                        item.SubItems.Add(diff.Label_T)
                        item.SubItems.Add(diff.Label_S)
                    ElseIf diff.DiffType = 7 Then
                        ListView1.Items(index).BackColor = Color.Orange
                        item.SubItems.Add(CStr(rowNo))
                        ' For type 7, column 2 holds the row taken from the CYAS relation rather
                        ' than CYLS.
                        item.SubItems.Add(CStr(cyAsRow))
                        item.SubItems.Add("")
                        item.SubItems.Add(CStr(diff.Amount_CYT))
                        item.SubItems.Add(CStr(diff.Amount_CYS))
                        item.SubItems.Add(CStr(diff.Amount_PYT))
                        item.SubItems.Add(CStr(diff.Amount_PYS))
                        item.SubItems.Add(diff.Label_T)
                        item.SubItems.Add(diff.Label_S)
                    ElseIf diff.DiffType = 8 Then
                        ListView1.Items(index).BackColor = Color.Khaki
                        item.SubItems.Add(CStr(rowNo))
                        item.SubItems.Add("")
                        item.SubItems.Add("")
                        item.SubItems.Add(CStr(diff.Amount_CYT))
                        item.SubItems.Add(CStr(diff.Amount_CYS))
                        item.SubItems.Add(CStr(diff.Amount_PYT))
                        item.SubItems.Add(CStr(diff.Amount_PYS))
                        item.SubItems.Add(diff.Label_T)
                        item.SubItems.Add(diff.Label_S)
                    End If
                    ' Columns 10 to 21 are added for every row whatever its type. Btn_Apply, the
                    ' filter and HighlightRepeatedItems read them by these exact positions.
                    item.SubItems.Add(GetYearText(diff.Year))
                    item.SubItems.Add(GetErrorTypeText(diff.DiffType))
                    item.SubItems.Add(CStr(diff.U_ID))
                    item.SubItems.Add(CStr(diff.Year))
                    item.SubItems.Add(CStr(diff.DiffType))
                    item.SubItems.Add(diff.Relation_CYAT)
                    item.SubItems.Add(diff.Relation_CYAS)
                    item.SubItems.Add(diff.Relation_PYAT)
                    item.SubItems.Add(diff.Relation_PYAS)
                    item.SubItems.Add(diff.Relation_CYLT)
                    item.SubItems.Add(diff.Relation_CYLS)
                    ' Column 21 keeps the entry's position in DiffList, so the row can still be
                    ' traced back to its entry after the list is sorted.
                    item.SubItems.Add(CStr(index))
                Else
                    ' This branch builds the same column layout as the one above. Only the sheet
                    ' name in column 0 differs, so any column change must be made in both
                    ' branches.
                    item = ListView1.Items.Add("Sheet" & CStr(sheetIndex))
                    If diff.DiffType = 1 Then
                        ListView1.Items(index).BackColor = Color.LightCoral
                        item.SubItems.Add(CStr(rowNo))
                        item.SubItems.Add("")
                        item.SubItems.Add("")
                        item.SubItems.Add(CStr(diff.Amount_CYT))
                        item.SubItems.Add(CStr(diff.Amount_CYS))
                        item.SubItems.Add(CStr(diff.Amount_PYT))
                        item.SubItems.Add(CStr(diff.Amount_PYS))
                        item.SubItems.Add(diff.Label_T)
                        item.SubItems.Add(diff.Label_S)
                    ElseIf diff.DiffType = 2 Then
                        ListView1.Items(index).BackColor = Color.LightCoral
                        item.SubItems.Add(CStr(rowNo))
                        item.SubItems.Add("")
                        item.SubItems.Add("")
                        item.SubItems.Add(CStr(diff.Amount_CYT))
                        item.SubItems.Add(CStr(diff.Amount_CYS))
                        item.SubItems.Add(CStr(diff.Amount_PYT))
                        item.SubItems.Add(CStr(diff.Amount_PYS))
                        item.SubItems.Add(diff.Label_T)
                        item.SubItems.Add(diff.Label_S)
                    ElseIf diff.DiffType = 3 Then
                        ListView1.Items(index).BackColor = Color.LightCoral
                        item.SubItems.Add(CStr(rowNo))
                        item.SubItems.Add("")
                        item.SubItems.Add("")
                        item.SubItems.Add(CStr(diff.Amount_CYT))
                        item.SubItems.Add(CStr(diff.Amount_CYS))
                        item.SubItems.Add(CStr(diff.Amount_PYT))
                        item.SubItems.Add(CStr(diff.Amount_PYS))
                        item.SubItems.Add(diff.Label_T)
                        item.SubItems.Add(diff.Label_S)
                    ElseIf diff.DiffType = 4 Then
                        ListView1.Items(index).BackColor = Color.LightSkyBlue
                        item.SubItems.Add(CStr(rowNo))
                        item.SubItems.Add("")
                        item.SubItems.Add("")
                        item.SubItems.Add(CStr(diff.Amount_CYT))
                        item.SubItems.Add(CStr(diff.Amount_CYS))
                        item.SubItems.Add(CStr(diff.Amount_PYT))
                        item.SubItems.Add(CStr(diff.Amount_PYS))
                        item.SubItems.Add(diff.Label_T)
                        item.SubItems.Add(diff.Label_S)
                    ElseIf diff.DiffType = 5 Then
                        ListView1.Items(index).BackColor = Color.LightGreen
                        item.SubItems.Add(CStr(rowNo))
                        item.SubItems.Add(CStr(cyLsRow))
                        item.SubItems.Add("")
                        item.SubItems.Add(CStr(diff.Amount_CYT))
                        item.SubItems.Add(CStr(diff.Amount_CYS))
                        item.SubItems.Add(CStr(diff.Amount_PYT))
                        item.SubItems.Add(CStr(diff.Amount_PYS))
                        item.SubItems.Add(diff.Label_T)
                        item.SubItems.Add(diff.Label_S)
                    ElseIf diff.DiffType = 6 Then
                        ListView1.Items(index).BackColor = Color.Plum
                        item.SubItems.Add(CStr(rowNo))
                        item.SubItems.Add(CStr(cyLsRow))
                        item.SubItems.Add("")
                        item.SubItems.Add(CStr(diff.Amount_CYT))
                        item.SubItems.Add(CStr(diff.Amount_CYS))
                        item.SubItems.Add(CStr(diff.Amount_PYT))
                        item.SubItems.Add(CStr(diff.Amount_PYS))
                        item.SubItems.Add(diff.Label_T)
                        item.SubItems.Add(diff.Label_S)
                    ElseIf diff.DiffType = 7 Then
                        ListView1.Items(index).BackColor = Color.Orange
                        item.SubItems.Add(CStr(rowNo))
                        item.SubItems.Add(CStr(cyAsRow))
                        item.SubItems.Add("")
                        item.SubItems.Add(CStr(diff.Amount_CYT))
                        item.SubItems.Add(CStr(diff.Amount_CYS))
                        item.SubItems.Add(CStr(diff.Amount_PYT))
                        item.SubItems.Add(CStr(diff.Amount_PYS))
                        item.SubItems.Add(diff.Label_T)
                        item.SubItems.Add(diff.Label_S)
                    ElseIf diff.DiffType = 8 Then
                        ListView1.Items(index).BackColor = Color.Khaki
                        item.SubItems.Add(CStr(rowNo))
                        item.SubItems.Add("")
                        item.SubItems.Add("")
                        item.SubItems.Add(CStr(diff.Amount_CYT))
                        item.SubItems.Add(CStr(diff.Amount_CYS))
                        item.SubItems.Add(CStr(diff.Amount_PYT))
                        item.SubItems.Add(CStr(diff.Amount_PYS))
                        item.SubItems.Add(diff.Label_T)
                        item.SubItems.Add(diff.Label_S)
                    End If
                    item.SubItems.Add(GetYearText(diff.Year))
                    item.SubItems.Add(GetErrorTypeText(diff.DiffType))
                    item.SubItems.Add(CStr(diff.U_ID))
                    item.SubItems.Add(CStr(diff.Year))
                    item.SubItems.Add(CStr(diff.DiffType))
                    item.SubItems.Add(diff.Relation_CYAT)
                    item.SubItems.Add(diff.Relation_CYAS)
                    item.SubItems.Add(diff.Relation_PYAT)
                    item.SubItems.Add(diff.Relation_PYAS)
                    item.SubItems.Add(diff.Relation_CYLT)
                    item.SubItems.Add(diff.Relation_CYLS)
                    item.SubItems.Add(CStr(index))
                End If
            Next
            ' Runs after every row is added. It can overwrite the type colour and the year text of
            ' rows that share a UID.
            HighlightRepeatedItems()
        Catch ex As Exception
            ' A bad relation string or a failed lookup stops the loop. Rows added before the
            ' failure stay in the list, and the message is shown.
            Dim msg As DialogResult = MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Maps Year 1 to current and 2 to previous. Any other value gives an empty string.
    ''' </summary>
    Private Function GetYearText(ByVal year As Integer) As String
        Dim text As String = ""
        Try
            If year = 1 Then
                text = "Current Year"
            ElseIf year = 2 Then
                text = "Previous Year"
            End If
            Return text
        Catch ex As Exception
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' The text returned here is what the filter compares column 11 against, so changing a wording
    ''' here also changes which rows the filter ticks.
    ''' </summary>
    Private Function GetErrorTypeText(ByVal diffType As Integer) As String
        Dim text As String = ""
        Try
            If diffType = 1 Then
                text = "Missing Item"
            ElseIf diffType = 2 Then
                text = "Labels not Matching by Value"
            ElseIf diffType = 3 Then
                text = "Labels not Matching by Sign"
            ElseIf diffType = 4 Then
                text = "Values not Match"
            ElseIf diffType = 5 Then
                text = "Extra Items"
            ElseIf diffType = 6 Then
                text = "Missing Presentation"
            ElseIf diffType = 7 Then
                text = "Missing Calculation"
            ElseIf diffType = 8 Then
                text = "Extra Presentation"
            End If
            Return text
        Catch ex As Exception
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Sorts by the clicked column and flips the direction on repeated clicks. A click on a new
    ''' column first resets to Ascending, then the toggle below turns it to Descending. For example,
    ''' after sorting column 2, clicking column 5 gives Descending, and clicking column 5 again
    ''' gives Ascending.
    ''' </summary>
    Private Sub ColumnClick(ByVal sender As Object, ByVal e As ColumnClickEventArgs) Handles ListView1.ColumnClick
        Dim lvwColumnSorter As ListColumnSorter
        ' One sorter object is created on the first click and then reused from the list on later
        ' clicks.
        If ListView1.ListViewItemSorter Is Nothing Then
            lvwColumnSorter = New ListColumnSorter()
        Else
            lvwColumnSorter = CType(ListView1.ListViewItemSorter, ListColumnSorter)
        End If
        If e.Column <> iCount Then
            ListView1.Sorting = Forms.SortOrder.Ascending
        End If
        If ListView1.Sorting = Forms.SortOrder.Ascending Then
            ListView1.Sorting = Forms.SortOrder.Descending
        Else
            ListView1.Sorting = Forms.SortOrder.Ascending
        End If
        ' Receives both the previous column and the new one before iCount is updated, so the icon
        ' can move from the old header to the new one.
        LVSort.SetSortIcons(ListView1, iCount, e.Column)
        iCount = e.Column

        ' Tells the shared sorter which column to compare before it is assigned back to the list.
        lvwColumnSorter.strColumnType = e.Column
        ListView1.ListViewItemSorter = lvwColumnSorter
    End Sub

    ''' <summary>
    ''' Closing still fires FormClosing, so the results of an earlier apply are exported even when
    ''' the user discards.
    ''' </summary>
    Private Sub Btn_Discard_Click(sender As Object, e As EventArgs) Handles Btn_Discard.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Doubles each single quote so the text can sit inside a quoted SQL literal. For example,
    ''' O'Neil becomes O''Neil.
    ''' </summary>
    Private Function SqlText(ByVal value As String) As String
        Return Replace(value, "'", "''")
    End Function

    ''' <summary>
    ''' Writes the ticked corrections to the database, replays the queued relations onto the mapping
    ''' spreadsheet, then drops the handled rows from the list. Column indexes used here follow the
    ''' layout built by LoadErrorList: 4 to 7 amounts, 8 and 9 labels, 12 UID, 14 type, 15 to 20
    ''' relations.
    ''' </summary>
    Private Sub Btn_Apply_Click(sender As Object, e As EventArgs) Handles Btn_Apply.Click

        If ListView1.CheckedItems.Count = 0 Then
            Dim mg As DialogResult = BSMessageBox.ShowMessage("Please Select Check Box", "", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If

        Dim sqlQuery As String = ""
        ' This local counter is the next DictInsertQue key. It also ends up as the number of
        ' relations queued.
        Dim iCount As Integer = 0

        ' Replacing the table discards anything an earlier apply queued. From here on, FormClosing
        ' judges only this run.
        DictInsertQue = New Hashtable

        If Not AppSettings.IsOffline Then
            TaxonomyPath = AppSettings.ConnectionString
        Else
            TaxonomyPath = AppSettings.ReportBackupName
        End If

        ' The company id and ".mdb" are appended to whichever base was picked. For example, a base
        ' ending in a folder and company 17 gives that folder plus 17.mdb.
        TaxonomyPath = TaxonomyPath & AppSettings.CompanyId & ".mdb"

        Dim calcQuery As String
        ' An exception anywhere ends the apply and shows its message. Statements already executed stay
        ' applied, and DictInsertQue keeps what was queued, so closing still saves the sheet.
        Try
            ' Type 8 rows are deleted from tblPresentation and tblCalculation whether or not they
            ' are ticked, because this loop walks all rows.
            For Each lst As ListViewItem In ListView1.Items
                If Val(lst.SubItems(14).Text) = 8 Then
                    ' UID is written unquoted here, as a number from Val, while the later updates
                    ' quote it. Non-numeric text becomes 0.
                    sqlQuery = "Delete from tblPresentation Where UID = " & CStr(Val(lst.SubItems(12).Text))
                    _Comspre.InitialiseConn(AppSettings.Connection, TaxonomyPath, AppPaths2.XbrlFolder, 1)
                    ' A statement counts as a success only when it reports exactly one affected
                    ' row and the status text is blank. Otherwise the status is shown and the loop
                    ' carries on.
                    If Not (_Comspre.ExecuteNonQueryNew(AppSettings.Connection, sqlQuery, AppSettings.ConnectionStatus, Nothing) = 1 And Trim(AppSettings.ConnectionStatus) = "") Then
                        Dim msg As DialogResult = MessageBox.Show(AppSettings.ConnectionStatus)
                    End If
                    calcQuery = "Delete from tblCalculation Where UID = " & CStr(Val(lst.SubItems(12).Text))
                    _Comspre.InitialiseConn(AppSettings.Connection, TaxonomyPath, AppPaths2.XbrlFolder, 1)
                    If Not (_Comspre.ExecuteNonQueryNew(AppSettings.Connection, calcQuery, AppSettings.ConnectionStatus, Nothing) = 1 And Trim(AppSettings.ConnectionStatus) = "") Then
                        Dim msg As DialogResult = MessageBox.Show(AppSettings.ConnectionStatus)
                    End If
                End If
            Next

            ' Only ticked rows are updated here, and the connection is initialised once per row
            ' before that row's statements.
            For Each lst As ListViewItem In ListView1.CheckedItems
                _Comspre.InitialiseConn(AppSettings.Connection, TaxonomyPath, AppPaths2.XbrlFolder, 1)
                ' Missing item: copies the amounts from columns 5 and 7 into tblTaxonomyData, and
                ' queues the CYAT and PYAT relations.
                If Val(lst.SubItems(14).Text) = 1 Then 'Missing Item
                    sqlQuery = "Update tblTaxonomyData Set CYAmount = " & CStr(Val(lst.SubItems(5).Text)) & ", PYAmount = " & CStr(Val(lst.SubItems(7).Text)) & " Where UID = '" & SqlText(Trim(lst.SubItems(12).Text)) & "'"
                    ' Keys come from the running counter, so they never repeat and Add cannot fail
                    ' on a duplicate key.
                    DictInsertQue.Add(iCount, lst.SubItems(15).Text)
                    iCount += 1
                    DictInsertQue.Add(iCount, lst.SubItems(17).Text)
                    iCount += 1
                    If Not (_Comspre.ExecuteNonQueryNew(AppSettings.Connection, sqlQuery, AppSettings.ConnectionStatus, Nothing) = 1 And Trim(AppSettings.ConnectionStatus) = "") Then
                        Dim msg As DialogResult = MessageBox.Show(AppSettings.ConnectionStatus)
                    End If
                ElseIf Val(lst.SubItems(14).Text) = 2 Then 'Labels not Matching by Value
                    ' Labels differing by value: copies the amounts from columns 4 and 6 into
                    ' tblSheetData, and queues the CYAS and PYAS relations.
                    sqlQuery = "Update tblSheetData Set CYAmount = " & CStr(Val(lst.SubItems(4).Text)) & ", PYAmount = " & CStr(Val(lst.SubItems(6).Text)) & " Where UID = '" & SqlText(Trim(lst.SubItems(12).Text)) & "'"
                    If Not (_Comspre.ExecuteNonQueryNew(AppSettings.Connection, sqlQuery, AppSettings.ConnectionStatus, Nothing) = 1 And Trim(AppSettings.ConnectionStatus) = "") Then
                        Dim msg As DialogResult = MessageBox.Show(AppSettings.ConnectionStatus)
                    End If
                    DictInsertQue.Add(iCount, lst.SubItems(16).Text)
                    iCount += 1
                    DictInsertQue.Add(iCount, lst.SubItems(18).Text)
                    iCount += 1
                ElseIf Val(lst.SubItems(14).Text) = 3 Then 'Labels not Matching by Sign
                    ' Labels differing by sign: applies both of the amount copies above, each to
                    ' its own table, and queues CYAT and CYAS.
                    sqlQuery = "Update tblTaxonomyData Set CYAmount = " & CStr(Val(lst.SubItems(5).Text)) & ", PYAmount = " & CStr(Val(lst.SubItems(7).Text)) & " Where UID = '" & SqlText(Trim(lst.SubItems(12).Text)) & "'"
                    DictInsertQue.Add(iCount, lst.SubItems(15).Text)
                    iCount += 1
                    If Not (_Comspre.ExecuteNonQueryNew(AppSettings.Connection, sqlQuery, AppSettings.ConnectionStatus, Nothing) = 1 And Trim(AppSettings.ConnectionStatus) = "") Then
                        Dim msg As DialogResult = MessageBox.Show(AppSettings.ConnectionStatus)
                    End If
                    sqlQuery = "Update tblSheetData Set CYAmount = " & CStr(Val(lst.SubItems(4).Text)) & ", PYAmount = " & CStr(Val(lst.SubItems(6).Text)) & " Where UID = '" & SqlText(Trim(lst.SubItems(12).Text)) & "'"
                    If Not (_Comspre.ExecuteNonQueryNew(AppSettings.Connection, sqlQuery, AppSettings.ConnectionStatus, Nothing) = 1 And Trim(AppSettings.ConnectionStatus) = "") Then
                        Dim msg As DialogResult = MessageBox.Show(AppSettings.ConnectionStatus)
                    End If
                    DictInsertQue.Add(iCount, lst.SubItems(16).Text)
                    iCount += 1
                ElseIf Val(lst.SubItems(14).Text) = 4 Then 'Values not Match
                    ' Values not matching: writes each side's relation and row number back to its
                    ' own table. The column 1 row goes with CYAT and the column 2 row goes with
                    ' CYAS.
                    sqlQuery = "Update tblTaxonomyData Set Relation = '" & SqlText(lst.SubItems(15).Text) & "', RowNo = " & CStr(Val(lst.SubItems(1).Text)) & " Where UID = '" & SqlText(Trim(lst.SubItems(12).Text)) & "'"
                    If Not (_Comspre.ExecuteNonQueryNew(AppSettings.Connection, sqlQuery, AppSettings.ConnectionStatus, Nothing) = 1 And Trim(AppSettings.ConnectionStatus) = "") Then
                        Dim msg As DialogResult = MessageBox.Show(AppSettings.ConnectionStatus)
                    End If
                    DictInsertQue.Add(iCount, lst.SubItems(15).Text)
                    iCount += 1
                    sqlQuery = "Update tblSheetData Set Relation = '" & SqlText(lst.SubItems(16).Text) & "', RowNo = " & CStr(Val(lst.SubItems(2).Text)) & " Where UID = '" & SqlText(Trim(lst.SubItems(12).Text)) & "'"
                    If Not (_Comspre.ExecuteNonQueryNew(AppSettings.Connection, sqlQuery, AppSettings.ConnectionStatus, Nothing) = 1 And Trim(AppSettings.ConnectionStatus) = "") Then
                        Dim msg As DialogResult = MessageBox.Show(AppSettings.ConnectionStatus)
                    End If
                    DictInsertQue.Add(iCount, lst.SubItems(16).Text)
                    iCount += 1
                ElseIf Val(lst.SubItems(14).Text) = 5 Then 'Extra Items
                    ' Extra items: stores the CYLT relation as the Presentation, along with label
                    ' 8 and row 1, in tblTaxonomyData. The sheet side gets CYLS, label 9 and row
                    ' 2. Both updates are also limited by the sheet name.
                    sqlQuery = "Update tblTaxonomyData Set Presentation = '" & SqlText(lst.SubItems(19).Text) & "', Label = '" & SqlText(lst.SubItems(8).Text) & "', RowNo = " & CStr(Val(lst.SubItems(1).Text)) & " Where UID = '" & SqlText(Trim(lst.SubItems(12).Text)) & "' And SheetName = '" & SqlText(Trim(lst.SubItems(0).Text)) & "';"
                    If Not (_Comspre.ExecuteNonQueryNew(AppSettings.Connection, sqlQuery, AppSettings.ConnectionStatus, Nothing) = 1 And Trim(AppSettings.ConnectionStatus) = "") Then
                        Dim msg As DialogResult = MessageBox.Show(AppSettings.ConnectionStatus)
                    End If
                    DictInsertQue.Add(iCount, lst.SubItems(19).Text)
                    iCount += 1
                    sqlQuery = "Update tblSheetData Set Presentation = '" & SqlText(lst.SubItems(20).Text) & "', Label = '" & SqlText(lst.SubItems(9).Text) & "', RowNo = " & CStr(Val(lst.SubItems(2).Text)) & " Where UID = '" & SqlText(Trim(lst.SubItems(12).Text)) & "' And SheetName = '" & SqlText(Trim(lst.SubItems(0).Text)) & "';"
                    If Not (_Comspre.ExecuteNonQueryNew(AppSettings.Connection, sqlQuery, AppSettings.ConnectionStatus, Nothing) = 1 And Trim(AppSettings.ConnectionStatus) = "") Then
                        Dim msg As DialogResult = MessageBox.Show(AppSettings.ConnectionStatus)
                    End If
                    DictInsertQue.Add(iCount, lst.SubItems(20).Text)
                    iCount += 1
                ElseIf Val(lst.SubItems(14).Text) = 6 Then 'Missing Presentation
                    ' Missing presentation: updates tblTaxonomyData from the column 5 amount and
                    ' tblPresentation from the column 4 amount, each with its own relation, label
                    ' and row.
                    sqlQuery = "Update tblTaxonomyData Set CYAmount = " & CStr(Val(lst.SubItems(5).Text)) & ", Presentation = '" & SqlText(lst.SubItems(19).Text) & "', Label = '" & SqlText(lst.SubItems(8).Text) & "', RowNo = " & CStr(Val(lst.SubItems(1).Text)) & " Where UID = '" & SqlText(Trim(lst.SubItems(12).Text)) & "' And SheetName = '" & SqlText(Trim(lst.SubItems(0).Text)) & "';"
                    If Not (_Comspre.ExecuteNonQueryNew(AppSettings.Connection, sqlQuery, AppSettings.ConnectionStatus, Nothing) = 1 And Trim(AppSettings.ConnectionStatus) = "") Then
                        Dim msg As DialogResult = MessageBox.Show(AppSettings.ConnectionStatus)
                    End If
                    DictInsertQue.Add(iCount, lst.SubItems(15).Text)
                    iCount += 1
                    sqlQuery = "Update tblPresentation Set CYAmount = " & CStr(Val(lst.SubItems(4).Text)) & ", Presentation = '" & SqlText(lst.SubItems(20).Text) & "', Label = '" & SqlText(lst.SubItems(9).Text) & "', RowNo = " & CStr(Val(lst.SubItems(2).Text)) & " Where UID = '" & SqlText(Trim(lst.SubItems(12).Text)) & "' And SheetName = '" & SqlText(Trim(lst.SubItems(0).Text)) & "';"
                    If Not (_Comspre.ExecuteNonQueryNew(AppSettings.Connection, sqlQuery, AppSettings.ConnectionStatus, Nothing) = 1 And Trim(AppSettings.ConnectionStatus) = "") Then
                        Dim msg As DialogResult = MessageBox.Show(AppSettings.ConnectionStatus)
                    End If
                    DictInsertQue.Add(iCount, lst.SubItems(16).Text)
                    iCount += 1

                    ' Unticked rows with the same UID, such as the other year's row for the same
                    ' item, are dropped here, so they are not left in the list after this
                    ' correction.
                    For Each lstitem As ListViewItem In ListView1.Items
                        If Not lstitem.Checked Then
                            If Val(lst.SubItems(12).Text) = Val(lstitem.SubItems(12).Text) Then
                                lstitem.Remove()
                            End If
                        End If
                    Next
                ElseIf Val(lst.SubItems(14).Text) = 7 Then 'Missing Calculation
                    ' Missing calculation: writes CYAT as Relation and CYLT as Calculation to
                    ' tblTaxonomyData. The tblCalculation update takes the CYAS and CYLS pair.
                    ' Unticked rows with the same UID are then dropped, as for type 6.
                    sqlQuery = "Update tblTaxonomyData Set Relation = '" & SqlText(lst.SubItems(15).Text) & "', Calculation = '" & SqlText(lst.SubItems(19).Text) & "', Label = '" & SqlText(lst.SubItems(8).Text) & "', RowNo = " & CStr(Val(lst.SubItems(1).Text)) & " Where UID = '" & SqlText(Trim(lst.SubItems(12).Text)) & "' And SheetName = '" & SqlText(Trim(lst.SubItems(0).Text)) & "'"
                    If Not (_Comspre.ExecuteNonQueryNew(AppSettings.Connection, sqlQuery, AppSettings.ConnectionStatus, Nothing) = 1 And Trim(AppSettings.ConnectionStatus) = "") Then
                        Dim msg As DialogResult = MessageBox.Show(AppSettings.ConnectionStatus)
                    End If
                    DictInsertQue.Add(iCount, lst.SubItems(19).Text)
                    iCount += 1
                    sqlQuery = "Update tblCalculation Set Relation = '" & SqlText(lst.SubItems(16).Text) & "', Calculation = '" & SqlText(lst.SubItems(20).Text) & "', Label = '" & SqlText(lst.SubItems(9).Text) & "', RowNo = " & CStr(Val(lst.SubItems(2).Text)) & " Where UID = '" & SqlText(Trim(lst.SubItems(12).Text)) & "' And SheetName = '" & SqlText(Trim(lst.SubItems(0).Text)) & "'"
                    If Not (_Comspre.ExecuteNonQueryNew(AppSettings.Connection, sqlQuery, AppSettings.ConnectionStatus, Nothing) = 1 And Trim(AppSettings.ConnectionStatus) = "") Then
                        Dim msg As DialogResult = MessageBox.Show(AppSettings.ConnectionStatus)
                    End If
                    DictInsertQue.Add(iCount, lst.SubItems(20).Text)
                    iCount += 1

                    For Each lstitem As ListViewItem In ListView1.Items
                        If Not lstitem.Checked Then
                            If Val(lst.SubItems(12).Text) = Val(lstitem.SubItems(12).Text) Then
                                lstitem.Remove()
                            End If
                        End If
                    Next
                End If
            Next

            ' Replays the queued relations in the order they were added. The ContainsKey check
            ' skips any key that was never filled.
            For l As Integer = 0 To iCount - 1
                If DictInsertQue.ContainsKey(l) Then
                    Dim sQuery As String = CType(DictInsertQue(l), String)
                    With FormRegistry.TagMapNodesForm 'Updates Spreadsheet
                        UpDateSpreadSheetsUsingQuery(sQuery, .AxSpreadsheet2)
                    End With
                End If
            Next

            'Remove rows from the list that have been updated
            For Each lst As ListViewItem In ListView1.Items
                ' Ticked rows are handled, and every type 8 row was deleted in the first loop, so
                ' all of these leave the list.
                If lst.Checked Or Val(lst.SubItems(14).Text) = 8 Then
                    lst.Remove()
                End If
            Next

            ' The message appears only when at least one relation was queued. A run that only
            ' deleted type 8 rows shows nothing, and closing afterwards will not export.
            If Not iCount = 0 Then
                Dim msg As DialogResult = BSMessageBox.ShowMessage("Updation Completed Successfully.. !!!", "", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        Catch ex As Exception
            Dim msg As DialogResult = MessageBox.Show(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Each choice first clears every tick, then ticks only the rows whose column 11 text matches.
    ''' Choice 0 ticks every row, including type 8, which has no choice of its own.
    ''' </summary>
    Private Sub CBoxTypeChange_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CBoxTypeChange.SelectedIndexChanged
        If Me.CBoxTypeChange.SelectedIndex = 0 Then
            UncheckAllItems()
            For Each lst As ListViewItem In ListView1.Items
                If Not lst.Checked Then
                    lst.Checked = True
                End If
            Next
        ElseIf Me.CBoxTypeChange.SelectedIndex = 1 Then 'Missing Item
            UncheckAllItems()
            For Each lst As ListViewItem In ListView1.Items
                If lst.SubItems(11).Text = "Missing Item" Then
                    If Not lst.Checked Then
                        lst.Checked = True
                    End If
                End If
            Next
        ElseIf Me.CBoxTypeChange.SelectedIndex = 2 Then  'Labels not Matching by value
            UncheckAllItems()
            For Each lst As ListViewItem In ListView1.Items
                If lst.SubItems(11).Text = "Labels not Matching by Value" Then
                    If Not lst.Checked Then
                        lst.Checked = True
                    End If
                End If
            Next
        ElseIf Me.CBoxTypeChange.SelectedIndex = 3 Then  'Labels not Matching by Sign
            UncheckAllItems()
            For Each lst As ListViewItem In ListView1.Items
                If lst.SubItems(11).Text = "Labels not Matching by Sign" Then
                    If Not lst.Checked Then
                        lst.Checked = True
                    End If
                End If
            Next
        ElseIf Me.CBoxTypeChange.SelectedIndex = 4 Then  'Values not Match
            UncheckAllItems()
            For Each lst As ListViewItem In ListView1.Items
                If lst.SubItems(11).Text = "Values not Match" Then
                    If Not lst.Checked Then
                        lst.Checked = True
                    End If
                End If
            Next
        ElseIf Me.CBoxTypeChange.SelectedIndex = 5 Then  'Extra Items
            UncheckAllItems()
            For Each lst As ListViewItem In ListView1.Items
                If lst.SubItems(11).Text = "Extra Items" Then
                    If Not lst.Checked Then
                        lst.Checked = True
                    End If
                End If
            Next
        ElseIf Me.CBoxTypeChange.SelectedIndex = 6 Then  'Presentation missing
            UncheckAllItems()
            For Each lst As ListViewItem In ListView1.Items
                ' Compares against the GetErrorTypeText wording "Missing Presentation", not the
                ' "Presentation missing" label shown in the filter. The same applies to choice 7.
                If lst.SubItems(11).Text = "Missing Presentation" Then
                    If Not lst.Checked Then
                        lst.Checked = True
                    End If
                End If
            Next
        ElseIf Me.CBoxTypeChange.SelectedIndex = 7 Then  'Calculation missing
            UncheckAllItems()
            For Each lst As ListViewItem In ListView1.Items
                If lst.SubItems(11).Text = "Missing Calculation" Then
                    If Not lst.Checked Then
                        lst.Checked = True
                    End If
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Checks each row first, so only rows that are actually ticked have their state changed.
    ''' </summary>
    Private Sub UncheckAllItems()
        For Each lst As ListViewItem In ListView1.Items
            If lst.Checked Then
                lst.Checked = False
            End If
        Next
    End Sub

    ''' <summary>
    ''' Marks neighbouring rows that share a UID, reading column 12 for the UID and column 13 for
    ''' the year. Both rows turn yellow and get a combined year text chosen by the second row's
    ''' year. For example, UID 40 with year 2 followed by UID 40 with year 1 labels both rows
    ''' "Current and Previous Year". Rows with the same UID that are not next to each other are not
    ''' marked.
    ''' </summary>
    Private Sub HighlightRepeatedItems()
        Dim currentUID As Integer = 0
        Dim previousUID As Integer = 0
        Dim yearID As Integer = 0
        For i As Integer = 0 To ListView1.Items.Count - 1
            currentUID = CInt(Val(ListView1.Items(i).SubItems(12).Text))
            yearID = CInt(Val(ListView1.Items(i).SubItems(13).Text))
            ' The i > 0 check stops the first row from matching the starting previousUID of 0.
            If i > 0 AndAlso previousUID = currentUID Then
                If yearID = 1 Then
                    ListView1.Items(i).SubItems(10).Text = "Current and Previous Year"
                    ListView1.Items(i - 1).SubItems(10).Text = "Current and Previous Year"
                ElseIf yearID = 2 Then
                    ListView1.Items(i).SubItems(10).Text = "Previous and Current Year"
                    ListView1.Items(i - 1).SubItems(10).Text = "Previous and Current Year"
                End If
                ListView1.Items(i).BackColor = Color.Yellow
                ListView1.Items(i - 1).BackColor = Color.Yellow
            End If
            previousUID = currentUID
        Next
    End Sub

    ''' <summary>
    ''' Every tick change, including those made by the filter, raises this event, and the handler
    ''' does nothing with it.
    ''' </summary>
    Private Sub HandleItemCheck(sender As Object, e As ItemCheckEventArgs) Handles ListView1.ItemCheck

    End Sub
End Class
