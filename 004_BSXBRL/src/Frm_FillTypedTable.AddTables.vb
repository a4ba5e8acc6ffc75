' Lays out a typed table on the active spreadsheet from mapping rows fetched from a remote server,
' and looks up values in a separately loaded table. AddTypedTables stores the selected name in
' form fields and loads the "Customised_Mapping" data set. It resolves the item, its key attribute
' and its parent sheet, then calls FillTableRows for each mapping under that sheet. Finally it
' writes a header block and one formatted cell per parent item, advancing _columnIndex and
' _rowIndex as it goes. LoadDataTable must fill _monetaryTable before LookupValue or LookupName
' can find anything; both read the year controls that AddTypedTables sets. ColumnLetter turns a
' column number into the letter name used to address cells.
Imports System.Data.Odbc
Imports System.Data.SqlClient
Imports Microsoft.VisualBasic.CompilerServices
Imports System.Math
Imports CefSharp.WinForms.Internals
Imports System.Net.Sockets
Imports BSXBRL.XbrlInstance
Imports BSXBRL.TaxonomyDocument
Imports BSXBRL.InstanceDocument
Imports DevExpress.XtraSpreadsheet.Layout
Imports System.Drawing.Imaging
Imports System.Web
Imports System.Web.UI
Imports BSXBRL.PublicData
Imports App


Partial Public Class Frm_FillTypedTable
    Inherits System.Windows.Forms.Form

    Public Sub AddTypedTables(ByVal id As Integer, ByVal itmname As String)

        ' _currentIndex holds the caller's id only until the mapping row is read; after that it is
        ' replaced by that row's itmid.
        _currentIndex = id
        Btn_FillDir.Visible = False
        ' The same name goes into three fields. _reportType is the one used for the label and for
        ' the mapping filter below.
        _directoryPath = itmname
        _pendingOption = itmname
        _reportType = itmname

        Dim MappingId As Integer

        lbl_Name.Text = _reportType
        MappingId = -1

        ' This call sits outside both Try blocks, so an exception here reaches the caller instead
        ' of MSGError.
        _remoteServer.InitialiseConn(AppSettings.Connection, AppSettings.ReportPath, GetMyIPName(), EnumLookup.GetInt(109444))


        Try
            ' Fills _dataSet's "Customised_Mapping" table; every Select below reads from it. The
            ' connection is then initialised again with a string built from the company id.
            _remoteServer.GetDataSet(AppSettings.Connection, ManifestDataHolder.GetString2(128477), AppSettings.ConnectionStatus, _dataSet, "Customised_Mapping")
            _remoteServer.InitialiseConn(AppSettings.Connection, AppSettings.ConnectionString & AppSettings.CompanyId & ManifestDataHolder.GetString2(45517), GetMyIPName(), EnumLookup.GetInt(109448))

            Dim dr As DataRow
            ' Takes the first row matching the report type. If no row matches, indexing (0)
            ' throws, the outer Catch reports it and no layout is written.
            dr = _dataSet.Tables("Customised_Mapping").Select(ManifestDataHolder.GetString2(28257) & _reportType & ManifestDataHolder.GetString2(12688))(0)
            ' Val turns non-numeric text into 0 instead of failing, so a blank value_a gives
            ' refresh mode 0.
            _refreshMode = CInt(Val(CStr(dr.Item("value_a"))))
            _currentIndex = CInt(Val(CStr(dr.Item("itmid"))))

            ' In this refresh mode the year picker is hidden. Because grp_year.Visible is False,
            ' LookupValue and LookupName then always use AppSettings.Original.
            If _refreshMode = EnumLookup.GetInt(109456) Then
                grp_year.Visible = False
                _convertedYear = CInt(Val(AppSettings.Original))
            Else
                grp_year.Visible = True
                ' "CY" also sends the lookups to AppSettings.Original until the user picks another
                ' entry.
                cmb_year.Text = "CY"
            End If

            _dataTable = New DataTable
            Dim parentSheet As String
            Dim itmID As Integer
            ' This is a two-step resolve. The row for _currentIndex gives keyattribute, and the
            ' row found by that key, in the given sort order, supplies the parent sheet name.
            itmID = CInt(_dataSet.Tables("Customised_Mapping").Select(ManifestDataHolder.GetString2(28053) & CStr(Val(_currentIndex)))(0)("keyattribute"))

            parentSheet = CStr(_dataSet.Tables("Customised_Mapping").Select(ManifestDataHolder.GetString2(26326) & CStr(itmID) & ManifestDataHolder.GetString2(128543), ManifestDataHolder.GetString2(128608))(0)(ManifestDataHolder.GetString2(21130)))

            ' _dataTable is replaced by the parent items derived from the whole mapping table; the
            ' loop further down walks its rows.
            _dataTable = cls_Mapping_Dictionary.GetDataTable_AllParentItms(_dataSet.Tables("Customised_Mapping"))

            Dim headerColumn As Integer

            ' Each mapping row of the parent sheet is filled, in sort order. MappingId ends as the
            ' last itmkz, or stays -1 if no rows match.
            For Each R As DataRow In _dataSet.Tables("Customised_Mapping").Select(ManifestDataHolder.GetString2(28257) & parentSheet & ManifestDataHolder.GetString2(12688), ManifestDataHolder.GetString2(128608))
                MappingId = CInt(Val(R("itmkz")))
                FillTableRows(MappingId)
            Next

            ' headerColumn is a character code. ChrW(headerColumn) makes a single-letter column,
            ' so the header addresses always stay within one letter.
            headerColumn = EnumLookup.GetInt(109484)

            ' Invokes a method by name on a sheet row through late binding, the same call the loop
            ' makes for each item with insertShift.
            CallByName(ExcelObj.ActiveSheet.Rows(EnumLookup.GetInt(109488)), ManifestDataHolder.GetString2(43724), CallType.Method, EnumLookup.GetInt(109500))
            ExcelObj.ActiveSheet.Range(ChrW(headerColumn) & EnumLookup.GetInt(109512)).Value = ManifestDataHolder.GetString2(128631)
            ExcelObj.ActiveSheet.Range(ChrW(headerColumn) & EnumLookup.GetInt(109516)).Value = ManifestDataHolder.GetString2(128644)
            ExcelObj.ActiveSheet.Range(ChrW(headerColumn) & EnumLookup.GetInt(109520)).Value = ManifestDataHolder.GetString2(128644)
            ExcelObj.ActiveSheet.Range(ChrW(headerColumn) & EnumLookup.GetInt(109524)).Value = ManifestDataHolder.GetString2(128644)
            ExcelObj.ActiveSheet.Range(ChrW(headerColumn) & EnumLookup.GetInt(109528)).Font.Bold = EnumLookup.GetConstant(109532)
            ExcelObj.ActiveSheet.Range(ChrW(headerColumn) & EnumLookup.GetInt(109540)).Font.Name = ManifestDataHolder.GetString2(25327)
            ExcelObj.ActiveSheet.Range(ChrW(headerColumn) & EnumLookup.GetInt(109544)).Font.Color = ManifestDataHolder.GetString2(43772)
            ExcelObj.ActiveSheet.Range(ChrW(headerColumn) & EnumLookup.GetInt(109548)).Interior.Color = ManifestDataHolder.GetString2(43757)
            ExcelObj.ActiveSheet.Range(ChrW(headerColumn) & EnumLookup.GetInt(109552)).RowHeight = EnumLookup.GetConstant(109556)
            ExcelObj.ActiveSheet.Range(ChrW(headerColumn) & EnumLookup.GetInt(109564)).Borders.Color = RGB(EnumLookup.GetInt(109568), EnumLookup.GetInt(109572), EnumLookup.GetInt(109576))
            ExcelObj.ActiveSheet.Range(ChrW(headerColumn) & EnumLookup.GetInt(109580)).Cells.VerticalAlignment = CType(EnumLookup.GetInt(109584), OWC11.XlVAlign)

            ' Starting position of the first item. Each pass then moves both indexes by fixed
            ' steps, so items run along a column and row diagonal.
            _columnIndex = EnumLookup.GetInt(109588)
            _rowIndex = EnumLookup.GetInt(109592)

            Dim i As Integer

            ' A failure inside the loop is reported separately. Items already written stay on the
            ' sheet, and _columnSpan is left unchanged.
            Try

                For i = 0 To _dataTable.Rows.Count - 1

                    ' levelFlag comes from the mapping row whose item id matches this parent item.
                    ' It only decides the font colour at the end of the pass.
                    Dim levelFlag As Integer = CInt(Val(CStr(_dataSet.Tables("Customised_Mapping").Select(ManifestDataHolder.GetString2(28053) & CStr(Val(_dataTable.Rows(i)(ManifestDataHolder.GetString2(75992)))))(0)(ManifestDataHolder.GetString2(21098)))))
                    Dim insertShift As Integer = EnumLookup.GetInt(109608)
                    Dim columnName As String

                    If _columnIndex > EnumLookup.GetInt(109612) Then
                        columnName = ColumnLetter(_columnIndex)
                    Else
                        columnName = ColumnLetter(_columnIndex)
                    End If

                    ' Works on the current _rowIndex before any cell is written, so the writes
                    ' below land after that row has been changed.
                    CallByName(ExcelObj.ActiveSheet.Rows(_rowIndex), ManifestDataHolder.GetString2(43724), CallType.Method, insertShift)
                    ' The same StrConv result is written to the cell and recorded in _fieldValues
                    ' under the cell address, keeping the sheet and the collection in step.
                    ExcelObj.ActiveSheet.Range(columnName & ManifestDataHolder.GetString2(12221)).Value = StrConv(CStr(_dataTable.Rows(i)(ManifestDataHolder.GetString2(128651))), CType(EnumLookup.GetInt(109636), VbStrConv), EnumLookup.GetInt(109640))
                    _fieldValues.Add(columnName & ManifestDataHolder.GetString2(12221), StrConv(CStr(_dataTable.Rows(i)(ManifestDataHolder.GetString2(128651))), CType(EnumLookup.GetInt(109644), VbStrConv), EnumLookup.GetInt(109648)))
                    ' Puts the item id and two more fields of the row into other rows of the same
                    ' column, beneath or beside the label cell.
                    ExcelObj.ActiveSheet.Range(columnName & ManifestDataHolder.GetString2(77933)).Value = Val(_dataTable.Rows(i)(ManifestDataHolder.GetString2(75992)))
                    ExcelObj.ActiveSheet.Range(columnName & ManifestDataHolder.GetString2(80673)).Value = _dataTable.Rows(i)(ManifestDataHolder.GetString2(128420))
                    ExcelObj.ActiveSheet.Range(columnName & ManifestDataHolder.GetString2(128674)).Value = _dataTable.Rows(i)(ManifestDataHolder.GetString2(79519))
                    ExcelObj.ActiveSheet.Range(columnName & ManifestDataHolder.GetString2(12221)).Font.Bold = EnumLookup.GetConstant(109652)
                    ExcelObj.ActiveSheet.Range(columnName & ManifestDataHolder.GetString2(12221)).Font.Name = ManifestDataHolder.GetString2(25327)
                    ExcelObj.ActiveSheet.Range(columnName & ManifestDataHolder.GetString2(12221)).Interior.Color = ManifestDataHolder.GetString2(43757)
                    ExcelObj.ActiveSheet.Range(columnName & ManifestDataHolder.GetString2(12221)).Cells.VerticalAlignment = CType(EnumLookup.GetInt(109660), OWC11.XlVAlign)
                    ExcelObj.ActiveSheet.Range(columnName & ManifestDataHolder.GetString2(12221)).Borders.Color = RGB(EnumLookup.GetInt(109664), EnumLookup.GetInt(109668), EnumLookup.GetInt(109672))

                    _columnIndex = _columnIndex + EnumLookup.GetInt(109676)
                    _rowIndex = _rowIndex + EnumLookup.GetInt(109680)

                    ' The comparison with 0 turns the looked-up integer into the Boolean that
                    ' WrapText needs. The same fixed column range is set again on every pass.
                    ExcelObj.ActiveSheet.Cells.Range(ManifestDataHolder.GetString2(57809), ManifestDataHolder.GetString2(128677)).EntireColumn.WrapText = EnumLookup.GetInt(109684) <> 0

                    ' 0 picks one font colour and any other level picks the second, so levels are
                    ' told apart by colour only.
                    If levelFlag = 0 Then
                        ExcelObj.ActiveSheet.Range(columnName & ManifestDataHolder.GetString2(12221)).Font.Color = ManifestDataHolder.GetString2(128682)
                    Else
                        ExcelObj.ActiveSheet.Range(columnName & ManifestDataHolder.GetString2(12221)).Font.Color = ManifestDataHolder.GetString2(128697)
                    End If

                Next

                ' After a For loop that finishes, i is one past the last index, so _columnSpan
                ' equals the row count. For example, 3 rows give i = 3, and an empty table gives
                ' 0.
                _columnSpan = i
            Catch ex As Exception
                MSGError(ManifestDataHolder.GetString2(128712) & ex.Message)
            End Try

        Catch ex As Exception
            ' Errors are shown to the user and not rethrown, so callers cannot tell whether the
            ' layout was built.
            MSGError(ManifestDataHolder.GetString2(128712) & ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Errors are reported. _monetaryTable then keeps its earlier contents, or Nothing if it never
    ''' loaded.
    ''' </summary>
    Private Sub LoadDataTable()
        Try

            Dim fillingArray As Byte()
            ' The server returns the table as a compressed byte array. It is decompressed from
            ' offset 0 into a DataTable.
            fillingArray = _remoteServer.GetDataTableNew(AppSettings.Connection, ManifestDataHolder.GetString2(42161), AppSettings.ConnectionStatus)
            _monetaryTable = WebControlCS.DataSetCodec.DecompressDataTable(fillingArray, 0)

        Catch ex As Exception
            MSGError(ManifestDataHolder.GetString2(128712) & ex.Message)
        End Try

    End Sub

    Private Function LookupValue(dmedomain As String) As String
        Try
            ' The 2001 default never survives, because both branches below overwrite it.
            Dim Gl_year As Integer = 2001

            ' The year is Original when "CY" is chosen or the picker is hidden. Any other text
            ' with the picker visible selects AppSettings.Current.
            If cmb_year.Text = "CY" Or grp_year.Visible = False Then
                Gl_year = CInt(Val(AppSettings.Original))
            Else
                Gl_year = CInt(Val(AppSettings.Current))
            End If


            Dim foundRows() As DataRow
            ' The filter is built by joining dmedomain and the year into the expression. If the
            ' resulting filter is invalid, or _monetaryTable is still Nothing, an exception is
            ' raised and the Catch returns "".
            foundRows = _monetaryTable.Select(ManifestDataHolder.GetString2(12716) & dmedomain & ManifestDataHolder.GetString2(42244) & Gl_year.ToString())

            ' When several rows match, only the first one is used.
            If foundRows.Length > 0 Then

                ' A DBNull in vorname makes CStr throw, so the caller receives "" from the Catch.
                LookupValue = CStr(foundRows(0).Item("vorname"))

            Else

                LookupValue = ""
            End If


        Catch ex As Exception
            ' Every failure becomes an empty string, so callers cannot tell a missing row from an
            ' error.
            LookupValue = ""
        End Try
    End Function

    ''' <summary>
    ''' Uses the same year rule and filter as LookupValue but returns the mauname column. The two
    ''' functions must stay in step if the filter changes.
    ''' </summary>
    Private Function LookupName(dme As String) As String

        Try
            Dim Gl_year As Integer = 2001

            If cmb_year.Text = "CY" Or grp_year.Visible = False Then
                Gl_year = CInt(Val(AppSettings.Original))
            Else
                Gl_year = CInt(Val(AppSettings.Current))
            End If


            Dim foundRows() As DataRow
            foundRows = _monetaryTable.Select(ManifestDataHolder.GetString2(12716) & dme & ManifestDataHolder.GetString2(42244) & Gl_year.ToString())


            If foundRows.Length > 0 Then
                ' The first matching row wins. A DBNull here ends in the Catch and yields "".
                LookupName = CStr(foundRows(0).Item("mauname"))

            Else
                LookupName = ""
            End If

        Catch ex As Exception
            LookupName = ""
        End Try

    End Function

    ''' <summary>
    ''' Closes the form when btn_Close is clicked; the name does not reflect what the handler does.
    ''' </summary>
    Private Sub FormLoad(sender As Object, e As EventArgs) Handles btn_Close.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Each branch covers an open interval of column numbers. It builds a two-character name from a
    ''' prefix and ChrW of the offset within that interval plus a base code. Numbers outside every
    ''' interval are treated as a character code.
    ''' </summary>
    Private Function ColumnLetter(ByVal gl_Col As Integer) As String

        ' Intervals are tested in order and both bounds are exclusive, so a number equal to a
        ' bound falls through to a later branch or to the single-character fallback.
        If gl_Col > EnumLookup.GetInt(109744) And gl_Col < EnumLookup.GetInt(109748) Then
            Dim val6 As Integer = gl_Col - EnumLookup.GetInt(109752)
            ColumnLetter = TextConverter.Normalize("A" & ChrW(val6 + EnumLookup.GetInt(109756)))
        ElseIf gl_Col > EnumLookup.GetInt(109760) And gl_Col < EnumLookup.GetInt(109764) Then
            Dim val6 As Integer = gl_Col - EnumLookup.GetInt(109768)
            ColumnLetter = TextConverter.Normalize("B" & ChrW(val6 + EnumLookup.GetInt(109772)))
        ElseIf gl_Col > EnumLookup.GetInt(109776) And gl_Col < EnumLookup.GetInt(109780) Then
            Dim val6 As Integer = gl_Col - EnumLookup.GetInt(109784)
            ColumnLetter = TextConverter.Normalize("C" & ChrW(val6 + EnumLookup.GetInt(109788)))
        ElseIf gl_Col > EnumLookup.GetInt(109792) And gl_Col < EnumLookup.GetInt(109796) Then
            Dim val6 As Integer = gl_Col - EnumLookup.GetInt(109800)
            ColumnLetter = TextConverter.Normalize("D" & ChrW(val6 + EnumLookup.GetInt(109804)))
        ElseIf gl_Col > EnumLookup.GetInt(109808) And gl_Col < EnumLookup.GetInt(109812) Then
            Dim val6 As Integer = gl_Col - EnumLookup.GetInt(109816)
            ColumnLetter = TextConverter.Normalize("E" & ChrW(val6 + EnumLookup.GetInt(109820)))
        ElseIf gl_Col > EnumLookup.GetInt(109824) And gl_Col < EnumLookup.GetInt(109828) Then
            Dim val6 As Integer = gl_Col - EnumLookup.GetInt(109832)
            ' From this branch on, the prefix comes from ManifestDataHolder instead of a literal,
            ' but the offset and base logic is the same as in the first branches.
            ColumnLetter = TextConverter.Normalize(ManifestDataHolder.GetString2(43682) & ChrW(val6 + EnumLookup.GetInt(109836)))
        ElseIf gl_Col > EnumLookup.GetInt(109840) And gl_Col < EnumLookup.GetInt(109844) Then
            Dim val6 As Integer = gl_Col - EnumLookup.GetInt(109848)
            ColumnLetter = TextConverter.Normalize(ManifestDataHolder.GetString2(44524) & ChrW(val6 + EnumLookup.GetInt(109852)))
        ElseIf gl_Col > EnumLookup.GetInt(109856) And gl_Col < EnumLookup.GetInt(109860) Then
            Dim val6 As Integer = gl_Col - EnumLookup.GetInt(109864)
            ColumnLetter = TextConverter.Normalize(ManifestDataHolder.GetString2(44527) & ChrW(val6 + EnumLookup.GetInt(109868)))
        ElseIf gl_Col > EnumLookup.GetInt(109872) And gl_Col < EnumLookup.GetInt(109876) Then
            Dim val6 As Integer = gl_Col - EnumLookup.GetInt(109880)
            ColumnLetter = TextConverter.Normalize(ManifestDataHolder.GetString2(3176) & ChrW(val6 + EnumLookup.GetInt(109884)))
        ElseIf gl_Col > EnumLookup.GetInt(109888) And gl_Col < EnumLookup.GetInt(109892) Then
            Dim val6 As Integer = gl_Col - EnumLookup.GetInt(109896)
            ColumnLetter = TextConverter.Normalize(ManifestDataHolder.GetString2(44530) & ChrW(val6 + EnumLookup.GetInt(109900)))
        ElseIf gl_Col > EnumLookup.GetInt(109904) And gl_Col < EnumLookup.GetInt(109908) Then
            Dim val6 As Integer = gl_Col - EnumLookup.GetInt(109912)
            ColumnLetter = TextConverter.Normalize(ManifestDataHolder.GetString2(44533) & ChrW(val6 + EnumLookup.GetInt(109916)))
        ElseIf gl_Col > EnumLookup.GetInt(109920) And gl_Col < EnumLookup.GetInt(109924) Then
            Dim val6 As Integer = gl_Col - EnumLookup.GetInt(109928)
            ColumnLetter = TextConverter.Normalize(ManifestDataHolder.GetString2(44536) & ChrW(val6 + EnumLookup.GetInt(109932)))
        ElseIf gl_Col > EnumLookup.GetInt(109936) And gl_Col < EnumLookup.GetInt(109940) Then
            Dim val6 As Integer = gl_Col - EnumLookup.GetInt(109944)
            ColumnLetter = TextConverter.Normalize(ManifestDataHolder.GetString2(44174) & ChrW(val6 + EnumLookup.GetInt(109948)))
        ElseIf gl_Col > EnumLookup.GetInt(109952) And gl_Col < EnumLookup.GetInt(109956) Then
            Dim val6 As Integer = gl_Col - EnumLookup.GetInt(109960)
            ColumnLetter = TextConverter.Normalize(ManifestDataHolder.GetString2(44539) & ChrW(val6 + EnumLookup.GetInt(109964)))
        ElseIf gl_Col > EnumLookup.GetInt(109968) And gl_Col < EnumLookup.GetInt(109972) Then
            Dim val6 As Integer = gl_Col - EnumLookup.GetInt(109976)
            ColumnLetter = TextConverter.Normalize(ManifestDataHolder.GetString2(44542) & ChrW(val6 + EnumLookup.GetInt(109980)))
        Else

            ' Returns the single character whose code is gl_Col, with no normalising, unlike the
            ' two-character results.
            ColumnLetter = ChrW(gl_Col).ToString()

        End If


    End Function

End Class
