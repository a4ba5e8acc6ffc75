' Imports a trial balance into a staging DataTable and saves it row by row through RemoteServer.
' The source is chosen by radio buttons: tables read over ODBC, a master and a trial XML document,
' or the first sheet of an Excel workbook. Each path rebuilds dtTxdCtyList_xls with
' Load_dtTxdCtyList_xls, fills it with group and ledger rows that carry an amount beside a side
' string, can add a difference row computed from totals, and then hands the table to SaveTrialData
' or, for Excel, to ImportXLS. Hierarchies are walked recursively: AddChildGroups and
' AddChildLedgers descend from a parent, while GetAmountType and UpdateParentTotals climb toward
' the root. The XML documents and the Excel rows are loaded when the user browses for a file, so
' btnImport_Click depends on those clicks having run first, and WebCombo2 is filled only by
' SendOption.
Imports System.Xml
Imports System.Data.Odbc
Imports System.Data.OleDb
Imports System.IO
Imports RemoteClass
Imports App
''' <summary>
''' All import state lives in fields, so a second import on the same form instance sees whatever the
''' first left behind unless that path resets it; for example, OpeningDiff is never reset here, and
''' the hashtables are reset only by their own paths.
''' </summary>
Public Class frm_SelectTallyXml

    Dim j_TypeOfValue As String = ""
    ''' <summary>
    ''' DtElements holds ledger rows and xbrldata holds group rows from the ODBC source.
    ''' LoadTallyTables replaces both, and AddChildGroups, btnImport_Click and GetAmountType read
    ''' them when RadBtn_Tally is checked.
    ''' </summary>
    Dim DtElements As New DataTable
    Dim xbrldata As New DataTable
    Dim xbrldata1 As New DataTable
    Dim Dec As Double = EnumLookup.GetConstant(314480)
    Dim dectext As String = ManifestDataHolder.GetString2(434563)
    ''' <summary>
    ''' Raw rows of the Excel sheet, filled by loadXls and then searched with parent filters by
    ''' loadXls, AddChildLedgers and AddSubGroups.
    ''' </summary>
    Private dtImportApp As New DataTable
    ''' <summary>
    ''' Names already staged during an Excel load, reset at the start of loadXls. loadXls and
    ''' AddChildLedgers test this table before adding a row, so a child already recorded is skipped
    ''' before its own children are expanded.
    ''' </summary>
    Private ALL_xbrl_ccodes As New Hashtable
    ''' <summary>
    ''' Set from the ledger whose name matches key 434729, as one of its columns minus another. The
    ''' ODBC import then writes it as the difference row; if no such ledger is met, it keeps its
    ''' EnumLookup start value or whatever an earlier import on this form left.
    ''' </summary>
    Private OpeningDiff As Double = EnumLookup.GetConstant(314488)
    ''' <summary>
    ''' Every database write in this form goes through this object. The OleDbCommand instances below
    ''' never get a connection; they only collect parameters, which SessionState.SerializeParameters
    ''' hands to ExecuteNonQueryNew.
    ''' </summary>
    Private RemObj As New RemoteServer
    ''' <summary>
    ''' Filled by SessionState.ReadSetting when the form loads, and used as the filter value for the
    ''' profit computation in the ODBC import.
    ''' </summary>
    Private StrPrd As String = ""
    Private dtPeriods As DataTable
    ''' <summary>
    ''' Cleared at the start of each XML import.
    ''' </summary>
    Private PeriodIdList As New ArrayList
    Private Result_CtxIdList As New ArrayList
    Private NewCtxIdList As New ArrayList

    ''' <summary>
    ''' Trial document. Its node lists supply, by position, each entry's name and its two amounts.
    ''' </summary>
    Private CTYEndXml As New XmlDocument
    ''' <summary>
    ''' Master document. It is searched by entry name to decide whether the entry is a group or a
    ''' ledger and to read its name, label, parent and type.
    ''' </summary>
    Private CTYStartXml As New XmlDocument

    ''' <summary>
    ''' Parallel node lists from the trial document. The XML import reads item idx from each, so a
    ''' name and its two amounts must sit at the same index in their lists.
    ''' </summary>
    Private dtTxdCtyList As XmlNodeList
    Private dtTxdCtyListTmp As XmlNodeList
    Private dtTxdCtyListEnd As XmlNodeList
    Private dtTxdCtyListStart As XmlNodeList

    Private pfcActPrd As XmlNodeList


    ''' <summary>
    ''' Staging table shared by every import path and rebuilt by Load_dtTxdCtyList_xls.
    ''' SaveTrialData and ImportXLS send its rows to the database.
    ''' </summary>
    Private dtTxdCtyList_xls As DataTable
    Private dtTxdCtyListTmp_xls As DataTable
    Private dtTxdCtyListEnd_xls As DataTable
    Private dtTxdCtyListStart_xls As DataTable
    Private dtTxdCty As DataTable

    Private pkckYFrmDma As New DataSet
    ''' <summary>
    ''' Group names already added by AddParentNodes. The XML import sets it to a new empty table at
    ''' its start.
    ''' </summary>
    Private TxdCltNme As Hashtable
    ''' <summary>
    ''' One-column table of parent codes whose totals ImportXLS has already recomputed, so each code
    ''' is rolled up once per import.
    ''' </summary>
    Private dtChildAcc As DataTable

    ''' <summary>
    ''' Selects the currency entry by comparing Yr with AppSettings.Original and
    ''' AppSettings.Current; any other value leaves the current selection. The enabled state comes
    ''' from an EnumLookup constant, not from Yr. Storing dtPrd before LoadWebCombo matters, because
    ''' that method reads dtPeriods.
    ''' </summary>
    Public Sub SendOption(ByVal Yr As String, ByVal dtPrd As DataTable)
        If Yr = AppSettings.Original Then
            WebCombo1.SelectedIndex = EnumLookup.GetInt(311728)
        ElseIf Yr = AppSettings.Current Then
            WebCombo1.SelectedIndex = EnumLookup.GetInt(311736)
        End If

        WebCombo1.Enabled = EnumLookup.GetInt(311740) <> 0

        dtPeriods = dtPrd
        LoadWebCombo()
    End Sub

    ''' <summary>
    ''' Loads the chosen file into CTYStartXml at once. The XML import later checks only that the
    ''' path box is not empty and reads this already loaded document. A file that is not well-formed
    ''' XML makes Load throw inside this handler, before the path box is updated.
    ''' </summary>
    Private Sub btnBrowseCase(ByVal e As System.Object, ByVal f As System.EventArgs) Handles btn_BrowseMaster.Click
        Dim OFD_Master As OpenFileDialog
        OFD_Master = New OpenFileDialog()

        OFD_Master.Title = "select file"
        OFD_Master.Filter = "XML files (*.xml)|*.xml"
        If OFD_Master.ShowDialog() = Windows.Forms.DialogResult.OK Then
            txt_MasterPath.Text = OFD_Master.FileName
            CTYStartXml.Load(OFD_Master.FileName)
        End If
    End Sub

    ''' <summary>
    ''' Same pattern for the trial document: the file is parsed into CTYEndXml as soon as it is
    ''' picked, and the XML import reuses that document without reading the file again.
    ''' </summary>
    Private Sub btnBrowseCase_1(ByVal e As System.Object, ByVal f As System.EventArgs) Handles btn_BrowseTrial.Click
        Dim OFD_Trial As OpenFileDialog
        OFD_Trial = New OpenFileDialog()

        OFD_Trial.Title = "select file"
        OFD_Trial.Filter = "XML files (*.xml)|*.xml"
        If OFD_Trial.ShowDialog() = Windows.Forms.DialogResult.OK Then
            txt_TrialPath.Text = OFD_Trial.FileName
            CTYEndXml.Load(OFD_Trial.FileName)
        End If
    End Sub

    ''' <summary>
    ''' Creates a fresh staging table, dropping every earlier row. Column order is part of the
    ''' contract, because the Rows.Add calls elsewhere pass values by position. The first nine
    ''' columns receive, in order, a serial, the element name, a label, the parent, the amount, the
    ''' side, the amount type, a kind string and the rate, and the last two stay DBNull. The columns
    ''' keyed 21383 and 45848 get the type named by key 76066, and the rest get the type named by
    ''' key 12530.
    ''' </summary>
    Private Sub Load_dtTxdCtyList_xls()
        dtTxdCtyList_xls = New DataTable
        Dim ColTally_Master_Sno As DataColumn = dtTxdCtyList_xls.Columns.Add(ManifestDataHolder.GetString2(26016), Type.GetType(ManifestDataHolder.GetString2(12530)))
        Dim ColTally_Master_Elements As DataColumn = dtTxdCtyList_xls.Columns.Add(ManifestDataHolder.GetString2(218258), Type.GetType(ManifestDataHolder.GetString2(12530)))
        Dim ColTally_Master_Labels As DataColumn = dtTxdCtyList_xls.Columns.Add(ManifestDataHolder.GetString2(432428), Type.GetType(ManifestDataHolder.GetString2(12530)))
        Dim ColTally_Master_Code As DataColumn = dtTxdCtyList_xls.Columns.Add(ManifestDataHolder.GetString2(128399), Type.GetType(ManifestDataHolder.GetString2(12530)))
        Dim ColTally_Master_Number As DataColumn = dtTxdCtyList_xls.Columns.Add(ManifestDataHolder.GetString2(21383), Type.GetType(ManifestDataHolder.GetString2(76066)))
        Dim ColTally_Master_Rowid As DataColumn = dtTxdCtyList_xls.Columns.Add(ManifestDataHolder.GetString2(218176), Type.GetType(ManifestDataHolder.GetString2(12530)))
        Dim ColTally_Master_Date As DataColumn = dtTxdCtyList_xls.Columns.Add(ManifestDataHolder.GetString2(79502), Type.GetType(ManifestDataHolder.GetString2(12530)))
        Dim ColTally_Master_Desc As DataColumn = dtTxdCtyList_xls.Columns.Add(ManifestDataHolder.GetString2(390365), Type.GetType(ManifestDataHolder.GetString2(12530)))
        Dim ColTally_Master_Group As DataColumn = dtTxdCtyList_xls.Columns.Add(ManifestDataHolder.GetString2(45848), Type.GetType(ManifestDataHolder.GetString2(76066)))
        Dim ColTally_Master_DebCred As DataColumn = dtTxdCtyList_xls.Columns.Add(ManifestDataHolder.GetString2(432453), Type.GetType(ManifestDataHolder.GetString2(12530)))
        Dim ColTally_Master_Amt As DataColumn = dtTxdCtyList_xls.Columns.Add(ManifestDataHolder.GetString2(432468), Type.GetType(ManifestDataHolder.GetString2(12530)))
        dtTxdCtyList_xls.AcceptChanges()
    End Sub

    ''' <summary>
    ''' Adds one WebCombo2 item per dtPeriods row, from the column keyed 147549. dtPeriods must
    ''' already be set by SendOption, or the loop throws on Nothing.
    ''' </summary>
    Private Sub LoadWebCombo()
        WebCombo2.Items.Clear()

        ' Item order follows dtPeriods row order. SaveTrialData and ImportXLS later write
        ' WebCombo2.SelectedItem as the period of every row.
        For Each dr As DataRow In dtPeriods.Rows
            Dim itemIndex As Integer = WebCombo2.Items.Add(SessionState.Clean(dr(ManifestDataHolder.GetString2(147549))))
        Next
    End Sub

    ''' <summary>
    ''' Writes the staged rows for the ODBC and XML paths. It first runs a statement tied to the
    ''' chosen rate, then inserts each selected row with the same parameter set refilled. Errors
    ''' after the progress window opens close it and end the method without a message, so rows not
    ''' yet sent are not written.
    ''' </summary>
    Private Sub SaveTrialData()
        ' The progress maximum is the count of rows matching filter 432483, which is the same
        ' filter the insert loop uses, so the bar and the loop agree.
        SessionState.StartProgress(EnumLookup.GetInt(311752), dtTxdCtyList_xls.Select(ManifestDataHolder.GetString2(432483)).Length)
        ' The rate starts at an EnumLookup constant and is replaced only when the combo text is
        ' exactly INR or USD; any other item keeps the default.
        Dim rate As Double = EnumLookup.GetConstant(311756)
        If CStr(WebCombo1.SelectedItem) = "INR" Then
            rate = CDbl(AppSettings.Original)
        ElseIf CStr(WebCombo1.SelectedItem) = "USD" Then
            rate = CDbl(AppSettings.Current)
        End If
        Try
            Dim cmd As OleDbCommand = New OleDbCommand
            ' Opens the remote connection with the configured connection string plus source path
            ' and the local path. This must precede both ExecuteNonQueryNew calls.
            RemObj.InitialiseConn(AppSettings.Connection, AppSettings.ConnectionString & AppSettings.SourcePath, AppPaths2.GetLocPath(), EnumLookup.GetInt(311772))
            ' Runs the text under key 432500 followed by the rate as text. The message shows only
            ' when the returned count is not above the threshold and the status text is non-empty.
            ' A zero or low count with an empty status stays silent, and the method goes on to
            ' insert in either case.
            If Not (CInt(RemObj.ExecuteNonQueryNew(AppSettings.Connection, ManifestDataHolder.GetString2(432500) & CStr(rate), AppSettings.ConnectionStatus, Nothing)) > EnumLookup.GetInt(311776) Or CStr(AppSettings.ConnectionStatus) = "") Then
                Dim deleteResult As MsgBoxResult = MsgBox(AppSettings.ConnectionStatus, CType(EnumLookup.GetInt(311788), MsgBoxStyle))
            End If
            ' Each parameter is created once, with type and size from EnumLookup, and only its
            ' value changes per row. The order of these Add calls is the order SerializeParameters
            ' sees, so inserting a new parameter shifts all that follow.
            Dim parm1 As OleDbParameter = cmd.Parameters.Add(ManifestDataHolder.GetString2(329971), CType(EnumLookup.GetInt(311792), OleDbType), EnumLookup.GetInt(311796))
            Dim parm2 As OleDbParameter = cmd.Parameters.Add(ManifestDataHolder.GetString2(432644), CType(EnumLookup.GetInt(311800), OleDbType), EnumLookup.GetInt(311804))
            Dim parm3 As OleDbParameter = cmd.Parameters.Add(ManifestDataHolder.GetString2(267096), CType(EnumLookup.GetInt(311808), OleDbType), EnumLookup.GetInt(311812))
            Dim parm4 As OleDbParameter = cmd.Parameters.Add(ManifestDataHolder.GetString2(390519), CType(EnumLookup.GetInt(311816), OleDbType), EnumLookup.GetInt(311820))
            Dim parm5 As OleDbParameter = cmd.Parameters.Add(ManifestDataHolder.GetString2(390544), CType(EnumLookup.GetInt(311824), OleDbType), EnumLookup.GetInt(311828))
            Dim parm6 As OleDbParameter = cmd.Parameters.Add(ManifestDataHolder.GetString2(390569), CType(EnumLookup.GetInt(311832), OleDbType), EnumLookup.GetInt(311836))
            Dim parm7 As OleDbParameter = cmd.Parameters.Add(ManifestDataHolder.GetString2(131109), CType(EnumLookup.GetInt(311840), OleDbType), EnumLookup.GetInt(311844))
            Dim parm8 As OleDbParameter = cmd.Parameters.Add(ManifestDataHolder.GetString2(37937), CType(EnumLookup.GetInt(311848), OleDbType), EnumLookup.GetInt(311852))
            Dim parm9 As OleDbParameter = cmd.Parameters.Add(ManifestDataHolder.GetString2(432671), CType(EnumLookup.GetInt(311856), OleDbType), EnumLookup.GetInt(311860))
            ' Rows come in the order of sort key 247760, not in staging order.
            For Each row As DataRow In dtTxdCtyList_xls.Select(ManifestDataHolder.GetString2(432483), ManifestDataHolder.GetString2(247760))
                SessionState.ToStr(CStr(ManifestDataHolder.GetString2(432688) & row(ManifestDataHolder.GetString2(218258)) & ManifestDataHolder.GetString2(26516)), EnumLookup.GetInt(311868), EnumLookup.GetInt(311872))
                ' The values map staging columns to parameters: element, label, parent code, kind,
                ' side, amount type, then amount and rate as numbers.
                cmd.Parameters(ManifestDataHolder.GetString2(329971)).Value = row(ManifestDataHolder.GetString2(218258))
                cmd.Parameters(ManifestDataHolder.GetString2(432644)).Value = row(ManifestDataHolder.GetString2(432428))
                cmd.Parameters(ManifestDataHolder.GetString2(267096)).Value = row(ManifestDataHolder.GetString2(128399))
                cmd.Parameters(ManifestDataHolder.GetString2(390519)).Value = row(ManifestDataHolder.GetString2(390365))
                cmd.Parameters(ManifestDataHolder.GetString2(390544)).Value = row(ManifestDataHolder.GetString2(218176))
                cmd.Parameters(ManifestDataHolder.GetString2(390569)).Value = row(ManifestDataHolder.GetString2(79502))
                ' CDbl throws on DBNull or non-numeric text, so a staged row with an empty amount
                ' or rate aborts the whole loop through the outer Catch, not just that row.
                cmd.Parameters(ManifestDataHolder.GetString2(131109)).Value = CDbl(row(ManifestDataHolder.GetString2(21383)))
                cmd.Parameters(ManifestDataHolder.GetString2(37937)).Value = CDbl(row(ManifestDataHolder.GetString2(45848)))
                ' If no period is selected, SelectedItem is Nothing and that goes into the
                ' parameter unchanged.
                cmd.Parameters(ManifestDataHolder.GetString2(432671)).Value = WebCombo2.SelectedItem
                cmd.CommandText = ManifestDataHolder.GetString2(432703)
                ' A failing insert shows the status text and the loop continues with the next row.
                ' The negated condition means a row is reported only when the count is not above
                ' the threshold and the status is non-empty.
                If Not (CInt(RemObj.ExecuteNonQueryNew(AppSettings.Connection, cmd.CommandText, AppSettings.ConnectionStatus, SessionState.SerializeParameters(cmd))) > EnumLookup.GetInt(311876) Or CStr(AppSettings.ConnectionStatus) = "") Then
                    Dim insertResult As MsgBoxResult = MsgBox(AppSettings.ConnectionStatus, CType(EnumLookup.GetInt(311888), MsgBoxStyle))
                End If
            Next
            SessionState.CloseProcessWindow()
        Catch ex As Exception
            SessionState.CloseProcessWindow()
        End Try
    End Sub

    ''' <summary>
    ''' Rounds a numeric string by inspecting its text, not with Math.Round. When
    ''' AppSettings.ItemCount equals either of two EnumLookup values, it rounds at the separator
    ''' under key 3022. Otherwise it scales the value by a constant first and divides back at the
    ''' end, so rounding happens at a different digit. Input without the separator is returned as
    ''' Val of the text, scaled in the second branch.
    ''' </summary>
    Private Function RoundAmount(ByVal e As String) As Double
        Dim f As Double
        If AppSettings.ItemCount = EnumLookup.GetInt(311896) Or AppSettings.ItemCount = EnumLookup.GetInt(311900) Then
            ' Values without the separator skip all rounding and go straight to Val.
            If e.Contains(ManifestDataHolder.GetString2(3022)) Then
                ' Positive-side and negative-side values are split, so the adjustment below can be
                ' added in one case and subtracted in the other, moving the result away from the
                ' threshold in both directions.
                If Val(e) >= EnumLookup.GetConstant(311904) Then
                    ' InStr is 1-based while Substring is 0-based, so Substring(InStr(...)) starts
                    ' just after the separator. For a four-character string whose separator is the
                    ' third character, InStr gives 3 and Substring(3) returns only the last
                    ' character. Val of those trailing digits is then compared with the threshold
                    ' constant.
                    If Val(e.Substring(InStr(e, ManifestDataHolder.GetString2(3022)))) >= EnumLookup.GetConstant(311912) Then
                        ' Mid takes as many characters as the separator's 1-based position.
                        ' Started at the first character, that reaches through the separator, and
                        ' Val stops at the first character it cannot read, so only the leading
                        ' part counts before the constant is added.
                        f = Val(Mid(e, EnumLookup.GetInt(311920), InStr(e, ManifestDataHolder.GetString2(3022)))) + EnumLookup.GetConstant(311924)
                    Else
                        f = Val(Mid(e, EnumLookup.GetInt(311932), InStr(e, ManifestDataHolder.GetString2(3022))))
                    End If
                ElseIf Val(e.Substring(InStr(e, ManifestDataHolder.GetString2(3022)))) >= EnumLookup.GetConstant(311936) Then
                    ' Mirror of the positive case: the leading part is reduced by the constant
                    ' when the trailing digits reach their threshold.
                    f = Val(Mid(e, EnumLookup.GetInt(311944), InStr(e, ManifestDataHolder.GetString2(3022)))) - EnumLookup.GetConstant(311948)
                Else
                    f = Val(Mid(e, EnumLookup.GetInt(311956), InStr(e, ManifestDataHolder.GetString2(3022))))
                End If
            Else
                f = Val(e)
            End If
        Else
            ' Rebinds e to the scaled value's text. The separator test below therefore looks at
            ' the scaled number, and CStr follows the current culture's formatting.
            e = CStr(Val(e) * EnumLookup.GetConstant(311960))
            If e.Contains(ManifestDataHolder.GetString2(3022)) Then
                If Val(e) >= EnumLookup.GetConstant(311968) Then
                    If Val(e.Substring(InStr(e, ManifestDataHolder.GetString2(3022)))) >= EnumLookup.GetConstant(311976) Then
                        ' After the same text-based adjustment, dividing by the constant undoes
                        ' the earlier scaling, so the result is back in the original unit.
                        f = (Val(Mid(e, EnumLookup.GetInt(311984), InStr(e, ManifestDataHolder.GetString2(3022)))) + EnumLookup.GetConstant(311988)) / EnumLookup.GetConstant(311996)
                    Else
                        f = Val(Mid(e, EnumLookup.GetInt(312004), InStr(e, ManifestDataHolder.GetString2(3022)))) / EnumLookup.GetConstant(312008)
                    End If
                ElseIf Val(e.Substring(InStr(e, ManifestDataHolder.GetString2(3022)))) >= EnumLookup.GetConstant(312016) Then
                    f = (Val(Mid(e, EnumLookup.GetInt(312024), InStr(e, ManifestDataHolder.GetString2(3022)))) - EnumLookup.GetConstant(312028)) / EnumLookup.GetConstant(312036)
                Else
                    f = Val(Mid(e, EnumLookup.GetInt(312044), InStr(e, ManifestDataHolder.GetString2(3022)))) / EnumLookup.GetConstant(312048)
                End If
            Else
                ' Without a separator the scaled value is a whole number, and dividing by the
                ' constant restores the input unchanged apart from floating-point effects.
                f = Val(e) / EnumLookup.GetConstant(312056)
            End If
        End If
        Return f
    End Function

    ''' <summary>
    ''' Makes sure a folder exists under the local path and writes a CSV header file there if it is
    ''' missing. An existing file is left untouched, so edits a user made to it survive later calls.
    ''' </summary>
    Private Sub WriteMapTemplate()
        Dim sd As New System.Text.StringBuilder
        If Not Directory.Exists(AppPaths2.GetLocPath() & ManifestDataHolder.GetString2(433149)) Then
            'Create Directory if not exist
            Dim fls As DirectoryInfo = Directory.CreateDirectory(AppPaths2.GetLocPath() & ManifestDataHolder.GetString2(433149))
        End If

        If Not File.Exists(AppPaths2.GetLocPath() & ManifestDataHolder.GetString2(166145)) Then
            ' Three header parts are appended in order; only the first carries its own trailing
            ' comma, so the separator before the last part must come from the text under key
            ' 433162.
            Dim sd1 As System.Text.StringBuilder = sd.Append("Element Name,")
            Dim sd2 As System.Text.StringBuilder = sd.Append(ManifestDataHolder.GetString2(433162))
            Dim sd3 As System.Text.StringBuilder = sd.Append("Unique Code")
            ' The file is written and closed only on this path; if writing throws, the exception
            ' leaves the method with the writer still open.
            Dim sWriter As StreamWriter = New StreamWriter(AppPaths2.GetLocPath() & ManifestDataHolder.GetString2(166145))
            sWriter.Write(sd.ToString())
            sWriter.Close()
        End If
    End Sub

    ''' <summary>
    ''' Returns the result of LoadTallyTables; btnImport_Click stops the ODBC import when it reports
    ''' failure.
    ''' </summary>
    Private Function IsTallyLoaded() As Boolean
        Dim loaded As Boolean = LoadTallyTables()
        Return loaded
    End Function

    ''' <summary>
    ''' Replaces CTYStartXml with an empty document and fills it from DatabaseState only when a
    ''' connection exists and the returned text is longer than a constant. Otherwise the document
    ''' stays empty, and later SelectNodes calls on it find nothing.
    ''' </summary>
    Private Sub LoadMasterXml()
        CTYStartXml = New XmlDocument
        If DatabaseState.IsConnected() Then
            Dim xmlText As String = DatabaseState.GetMasterXml(EnumLookup.GetInt(312064) <> 0, "", "")
            If Len(CStr(xmlText)) > EnumLookup.GetInt(312068) Then
                CTYStartXml.LoadXml(xmlText)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Fills the ODBC tables in a fixed order through one adapter: ledgers into DtElements, groups
    ''' into xbrldata, then xbrldata1 from whichever query the schema allows. Each table is a new
    ''' instance, so rows from an earlier call never mix in. The returned flag comes from one
    ''' EnumLookup constant on success and from another on any exception, with no message.
    ''' </summary>
    Private Function LoadTallyTables() As Boolean
        Dim loaded As Boolean
        Dim strquery As String = ManifestDataHolder.GetString2(433197)
        Try
            Dim dadata As OdbcDataAdapter
            Dim dtSchema As DataTable = Nothing
            ' The schema table is read first because its contents decide which third query can
            ' run.
            dtSchema = OdbcSchemaReader.GetSchemaTable(DatabaseState.GetOdbcConnectionString(), ManifestDataHolder.GetString2(8348))
            ' Built from a connection string rather than an open connection, so each Fill opens
            ' and closes its own connection.
            dadata = New OdbcDataAdapter(strquery, DatabaseState.GetOdbcConnectionString())
            DtElements = New DataTable
            Dim rowsFillA As Integer = dadata.Fill(DtElements)
            DtElements.TableName = ManifestDataHolder.GetString2(267164)
            xbrldata = New DataTable
            ' Changing CommandText on the same SelectCommand reuses the adapter. Fills run in
            ' sequence, so each table gets only the current query's rows.
            dadata.SelectCommand.CommandText = ManifestDataHolder.GetString2(433473)
            Dim rowsFillB As Integer = dadata.Fill(xbrldata)
            xbrldata.TableName = ManifestDataHolder.GetString2(269780)
            xbrldata1 = New DataTable
            ' The first matching schema filter wins. If neither matches, xbrldata1 stays a new
            ' empty table and the method still reports success.
            If dtSchema.Select(ManifestDataHolder.GetString2(433665)).Length > EnumLookup.GetInt(312072) Then
                dadata.SelectCommand.CommandText = ManifestDataHolder.GetString2(433724)
                Dim rowsFillC As Integer = dadata.Fill(xbrldata1)
                xbrldata1.TableName = ManifestDataHolder.GetString2(433839)
            ElseIf dtSchema.Select(ManifestDataHolder.GetString2(433850)).Length > EnumLookup.GetInt(312076) Then
                dadata.SelectCommand.CommandText = ManifestDataHolder.GetString2(433895)
                Dim rowsFillD As Integer = dadata.Fill(xbrldata1)
                xbrldata1.TableName = ManifestDataHolder.GetString2(433839)
            End If
            loaded = EnumLookup.GetInt(312080) <> 0
        Catch ex As Exception
            loaded = EnumLookup.GetInt(312084) <> 0
        End Try
        Return loaded
    End Function

    ''' <summary>
    ''' Variant of LoadTallyTables with other queries and no schema check: xbrldata1 is filled
    ''' before xbrldata and gets no TableName. The returned string is never assigned, so callers
    ''' receive Nothing whether the fills worked or threw.
    ''' </summary>
    Private Function LoadTallyTablesAlt() As String
        Dim result As String = Nothing
        Dim strquery As String = ManifestDataHolder.GetString2(433996)
        Try
            Dim dadata As OdbcDataAdapter = New OdbcDataAdapter(strquery, DatabaseState.GetOdbcConnectionString())
            DtElements = New DataTable
            Dim rowsFillA As Integer = dadata.Fill(DtElements)
            DtElements.TableName = ManifestDataHolder.GetString2(267164)
            xbrldata = New DataTable
            xbrldata1 = New DataTable
            dadata.SelectCommand.CommandText = ManifestDataHolder.GetString2(433724)
            Dim rowsFillB As Integer = dadata.Fill(xbrldata1)
            dadata.SelectCommand.CommandText = ManifestDataHolder.GetString2(434240)
            Dim rowsFillC As Integer = dadata.Fill(xbrldata)
            xbrldata.TableName = ManifestDataHolder.GetString2(269780)
        Catch ex As Exception
        End Try
        Return result
    End Function

    ''' <summary>
    ''' Mirror of LoadMasterXml for CTYEndXml: the document is always replaced first, so a failed or
    ''' short read leaves it empty, not holding an earlier file.
    ''' </summary>
    Private Sub LoadTrialXml()
        CTYEndXml = New XmlDocument
        If DatabaseState.IsConnected() Then
            Dim xmlText As String = DatabaseState.GetTrialXml(EnumLookup.GetInt(312088) <> 0, "", "")
            If Len(CStr(xmlText)) > EnumLookup.GetInt(312092) Then
                CTYEndXml.LoadXml(xmlText)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Stages every group under parentName and then every ledger under it, recursing into each
    ''' group before the ledgers of the current level. Rows are appended, never replaced, so a name
    ''' reached through two parents is staged twice. The walk assumes the parent column forms a
    ''' tree; a group that is its own ancestor would recurse without end. A row that throws is
    ''' skipped silently by the nested Try blocks.
    ''' </summary>
    Private Sub AddChildGroups(ByVal parentName As String, ByVal rate As Double)
        Dim isPrimary As Boolean = TextNormalizer.Normalize(parentName).Contains(ManifestDataHolder.GetString2(434398))
        ' Groups are selected by parent with the filter text under keys 434431 and 434450 around
        ' the escaped name; ledgers below use the suffix under key 12688 instead.
        Dim groupRows As DataRow() = xbrldata.Select(ManifestDataHolder.GetString2(434431) & SessionState.ToStr(parentName) & ManifestDataHolder.GetString2(434450))
        Dim drCr As String
        Dim amount As Double
        Dim elementName As String
        Dim labelName As String
        Dim groupParent As String
        Dim amountType As String
        For Each grp As DataRow In groupRows
            Try
                drCr = ""
                ' Each group starts from clean values, so a failure part-way through one row
                ' cannot leak the previous row's name or side into the next.
                amount = EnumLookup.GetConstant(312100)
                elementName = ""
                labelName = ""
                groupParent = ""
                amountType = ""
                ' The sign of the column keyed 434515, tested against a threshold, picks the side
                ' string: above it gets key 434550, anything else gets key 434563. The raw value
                ' is kept and made absolute when the row is added, so the sign lives only in the
                ' side column.
                If Val(SessionState.Clean(grp(ManifestDataHolder.GetString2(434515)))) > EnumLookup.GetConstant(312108) Then
                    drCr = ManifestDataHolder.GetString2(434550)
                    amount = Val(SessionState.Clean(grp(ManifestDataHolder.GetString2(434515))))
                Else
                    drCr = ManifestDataHolder.GetString2(434563)
                    amount = Val(SessionState.Clean(grp(ManifestDataHolder.GetString2(434515))))
                End If
                Try
                    elementName = CStr(SessionState.Clean(grp(ManifestDataHolder.GetString2(434574))))
                    Dim isSubGroup As Boolean = TextNormalizer.Normalize(elementName).Contains(ManifestDataHolder.GetString2(434585))
                    labelName = CStr(SessionState.Clean(grp(ManifestDataHolder.GetString2(434574))))
                    ' A parent equal to the text under key 434627 is stored as empty text. The
                    ' type test below treats empty parents as roots.
                    If CStr(SessionState.Clean(grp(ManifestDataHolder.GetString2(434612)))) = ManifestDataHolder.GetString2(434627) Then
                        groupParent = ""
                    Else
                        groupParent = CStr(SessionState.Clean(grp(ManifestDataHolder.GetString2(434612))))
                    End If
                    ' Root groups take their type directly from the column keyed 434646. Nested
                    ' groups ask GetAmountType, which climbs to the root and returns the root's
                    ' type, so every group in a subtree gets the same type as its root.
                    If CStr(groupParent) = "" Then
                        If CStr(SessionState.Clean(grp(ManifestDataHolder.GetString2(434646)))) = ManifestDataHolder.GetString2(45514) Then
                            amountType = ManifestDataHolder.GetString2(108174)
                        Else
                            amountType = ManifestDataHolder.GetString2(108167)
                        End If
                    Else
                        amountType = GetAmountType(elementName, ManifestDataHolder.GetString2(44524))
                    End If
                    ' The serial is an EnumLookup constant, not a counter, so all rows staged by
                    ' this method share it.
                    Dim newGroup As DataRow = dtTxdCtyList_xls.Rows.Add(EnumLookup.GetInt(312136), elementName, labelName, groupParent, Math.Abs(amount), drCr, amountType, ManifestDataHolder.GetString2(269780), rate)
                    ' With CheckBox1 checked every group is expanded. Without it, groups whose
                    ' normalized name matches key 434667 or 434696 are staged but their children
                    ' are not.
                    If CheckBox1.Checked Then
                        AddChildGroups(elementName, rate)
                    ElseIf TextNormalizer.Normalize(elementName) <> ManifestDataHolder.GetString2(434667) And TextNormalizer.Normalize(elementName) <> ManifestDataHolder.GetString2(434696) Then
                        AddChildGroups(elementName, rate)
                    End If
                Catch ex As Exception
                End Try
            Catch ex As Exception
            End Try
        Next

        ' Ledgers are read after all child groups of this level, so a subtree's rows appear before
        ' the ledgers of its parent.
        Dim ledgerRows As DataRow() = DtElements.Select(ManifestDataHolder.GetString2(434431) & SessionState.ToStr(parentName) & ManifestDataHolder.GetString2(12688))
        For Each ledger As DataRow In ledgerRows
            Dim ledSide As String = ""
            Dim ledAmount As Double = EnumLookup.GetConstant(312196)
            Dim ledName As String = ""
            Dim ledLabel As String = ""
            Dim ledParent As String = ""
            Dim ledType As String = ""
            Try
                ' The ledger named by key 434729 is special: its side and amount come from the
                ' column keyed 434764 instead of 434515.
                If CStr(SessionState.Clean(ledger(ManifestDataHolder.GetString2(434574)))) = ManifestDataHolder.GetString2(434729) Then
                    If Val(SessionState.Clean(ledger(ManifestDataHolder.GetString2(434764)))) > EnumLookup.GetConstant(312208) Then
                        ledSide = ManifestDataHolder.GetString2(434550)
                        ledAmount = Val(SessionState.Clean(ledger(ManifestDataHolder.GetString2(434764))))
                    Else
                        ledSide = ManifestDataHolder.GetString2(434563)
                        ledAmount = Val(SessionState.Clean(ledger(ManifestDataHolder.GetString2(434764))))
                    End If
                    ' OpeningDiff is overwritten each time such a ledger is met, so with several
                    ' matches the last one processed wins.
                    OpeningDiff = Val(SessionState.Clean(ledger(ManifestDataHolder.GetString2(434515)))) - Val(SessionState.Clean(ledger(ManifestDataHolder.GetString2(434764))))
                ElseIf Val(SessionState.Clean(ledger(ManifestDataHolder.GetString2(434515)))) > EnumLookup.GetConstant(312216) Then
                    ledSide = ManifestDataHolder.GetString2(434550)
                    ledAmount = Val(SessionState.Clean(ledger(ManifestDataHolder.GetString2(434515))))
                Else
                    ledSide = ManifestDataHolder.GetString2(434563)
                    ledAmount = Val(SessionState.Clean(ledger(ManifestDataHolder.GetString2(434515))))
                End If
                Try
                    ledName = CStr(SessionState.Clean(ledger(ManifestDataHolder.GetString2(434574))))
                    ledLabel = CStr(SessionState.Clean(ledger(ManifestDataHolder.GetString2(434574))))
                    If CStr(SessionState.Clean(ledger(ManifestDataHolder.GetString2(434612)))) = ManifestDataHolder.GetString2(434627) Then
                        ledParent = ""
                    Else
                        ledParent = CStr(SessionState.Clean(ledger(ManifestDataHolder.GetString2(434612))))
                    End If
                    ' Ledgers always get their type from GetAmountType, which follows the parent
                    ' chain up to the root group.
                    ledType = GetAmountType(ledName, ManifestDataHolder.GetString2(44536))
                    Dim newLedger As DataRow = dtTxdCtyList_xls.Rows.Add(EnumLookup.GetInt(312236), ledName, ledLabel, ledParent, Math.Abs(ledAmount), ledSide, ledType, ManifestDataHolder.GetString2(267164), rate)
                Catch ex As Exception
                End Try
            Catch ex As Exception
            End Try
        Next
    End Sub

    ''' <summary>
    ''' Runs one of three imports depending on the radio buttons, then always refreshes the trial
    ''' tree and closes the form, even when the chosen branch failed silently. Only the early
    ''' validation exits keep the form open. Each branch rebuilds the staging table before filling
    ''' it, so nothing from an earlier import is written twice.
    ''' </summary>
    Private Sub btnImport_Click(ByVal e As System.Object, ByVal f As System.EventArgs) Handles btn_Import.Click
        ' A currency must be chosen first because every branch derives the rate from it.
        If Len(CStr(WebCombo1.SelectedItem)) = 0 Then
            Dim selectResult As MsgBoxResult = MsgBox(ManifestDataHolder.GetString2(434797), CType(EnumLookup.GetInt(312276), MsgBoxStyle))
            Dim focused As Boolean = WebCombo1.Focus()
            Exit Sub
        End If
        Dim sno As Integer
        Dim counter As Integer

        If RadBtn_Tally.Checked Then
            Try
                ' LoadTallyTables runs here, so the ODBC tables are reread on every import click.
                If Not IsTallyLoaded() Then
                    Dim notLoaded As DialogResult = MessageBox.Show(ManifestDataHolder.GetString2(434820))
                    Exit Sub
                End If
                Dim rate As Double = EnumLookup.GetConstant(312280)
                ' Dec and dectext are reset to fixed values before each ODBC import.
                Dec = EnumLookup.GetConstant(312288)
                dectext = ManifestDataHolder.GetString2(434563)
                If CStr(WebCombo1.SelectedItem) = "INR" Then
                    rate = CDbl(AppSettings.Original)
                ElseIf CStr(WebCombo1.SelectedItem) = "USD" Then
                    rate = CDbl(AppSettings.Current)
                End If

                ' Rebuilding the staging table here discards any rows loadXls may have put there
                ' from a browsed Excel file.
                Load_dtTxdCtyList_xls()

                ' Starting points are the groups matching filter 434897; AddChildGroups stages
                ' everything beneath them.
                For Each grp As DataRow In xbrldata.Select(ManifestDataHolder.GetString2(434897))
                    Dim drCr As String = ""
                    Dim amount As Double = EnumLookup.GetConstant(312308)
                    Dim elementName As String = ""
                    Dim labelName As String = ""
                    Dim groupParent As String = ""
                    Dim amountType As String = ""
                    If Val(SessionState.Clean(grp(ManifestDataHolder.GetString2(434515)))) > EnumLookup.GetConstant(312316) Then
                        drCr = ManifestDataHolder.GetString2(434550)
                        amount = Val(SessionState.Clean(grp(ManifestDataHolder.GetString2(434515))))
                    Else
                        drCr = ManifestDataHolder.GetString2(434563)
                        amount = Val(SessionState.Clean(grp(ManifestDataHolder.GetString2(434515))))
                    End If
                    Try
                        elementName = CStr(SessionState.Clean(grp(ManifestDataHolder.GetString2(434574))))
                        labelName = CStr(SessionState.Clean(grp(ManifestDataHolder.GetString2(434574))))
                        If CStr(SessionState.Clean(grp(ManifestDataHolder.GetString2(434612)))) = ManifestDataHolder.GetString2(434627) Then
                            groupParent = ""
                        Else
                            groupParent = CStr(SessionState.Clean(grp(ManifestDataHolder.GetString2(434612))))
                        End If
                        If CStr(groupParent) = "" Then
                            If CStr(SessionState.Clean(grp(ManifestDataHolder.GetString2(434646)))) = ManifestDataHolder.GetString2(45514) Then
                                amountType = ManifestDataHolder.GetString2(108174)
                            Else
                                amountType = ManifestDataHolder.GetString2(108167)
                            End If
                        Else
                            amountType = GetAmountType(elementName, ManifestDataHolder.GetString2(44524))
                        End If
                        Dim newGroup As DataRow = dtTxdCtyList_xls.Rows.Add(EnumLookup.GetInt(312344), elementName, labelName, groupParent, Math.Abs(amount), drCr, amountType, ManifestDataHolder.GetString2(269780), rate)
                        ' Unlike the recursive calls in AddChildGroups, this step ignores
                        ' CheckBox1: the two names under keys 434667 and 434696 are never expanded
                        ' from the top level.
                        If TextNormalizer.Normalize(elementName) <> ManifestDataHolder.GetString2(434667) And TextNormalizer.Normalize(elementName) <> ManifestDataHolder.GetString2(434696) Then
                            AddChildGroups(elementName, rate)
                        End If
                    Catch ex As Exception
                    End Try
                Next

                ' Ledgers matching filter 434998 are staged here in the same format AddChildGroups
                ' uses.
                For Each ledger As DataRow In DtElements.Select(ManifestDataHolder.GetString2(434998))
                    Dim ledSide As String = ""
                    Dim ledAmount As Double = EnumLookup.GetConstant(312404)
                    Dim ledName As String = ""
                    Dim ledLabel As String = ""
                    Dim ledParent As String = ""
                    Dim ledType As String = ""
                    ' For the ledger named by key 434729, this path reads the column keyed 435037,
                    ' while AddChildGroups reads the column keyed 434764. OpeningDiff is therefore
                    ' computed against a different column depending on where the ledger is met.
                    If CStr(SessionState.Clean(ledger(ManifestDataHolder.GetString2(434574)))) = ManifestDataHolder.GetString2(434729) Then
                        If Val(SessionState.Clean(ledger(ManifestDataHolder.GetString2(435037)))) > EnumLookup.GetConstant(312416) Then
                            ledSide = ManifestDataHolder.GetString2(434550)
                            ledAmount = Val(SessionState.Clean(ledger(ManifestDataHolder.GetString2(435037))))
                        Else
                            ledSide = ManifestDataHolder.GetString2(434563)
                            ledAmount = Val(SessionState.Clean(ledger(ManifestDataHolder.GetString2(435037))))
                        End If
                        OpeningDiff = Val(SessionState.Clean(ledger(ManifestDataHolder.GetString2(434515)))) - Val(SessionState.Clean(ledger(ManifestDataHolder.GetString2(435037))))
                    ElseIf Val(SessionState.Clean(ledger(ManifestDataHolder.GetString2(434515)))) > EnumLookup.GetConstant(312424) Then
                        ledSide = ManifestDataHolder.GetString2(434550)
                        ledAmount = Val(SessionState.Clean(ledger(ManifestDataHolder.GetString2(434515))))
                    Else
                        ledSide = ManifestDataHolder.GetString2(434563)
                        ledAmount = Val(SessionState.Clean(ledger(ManifestDataHolder.GetString2(434515))))
                    End If
                    Try
                        ledName = CStr(SessionState.Clean(ledger(ManifestDataHolder.GetString2(434574))))
                        ledLabel = CStr(SessionState.Clean(ledger(ManifestDataHolder.GetString2(434574))))
                        If CStr(SessionState.Clean(ledger(ManifestDataHolder.GetString2(434612)))) = ManifestDataHolder.GetString2(434627) Then
                            ledParent = ""
                        Else
                            ledParent = CStr(SessionState.Clean(ledger(ManifestDataHolder.GetString2(434612))))
                        End If
                        ledType = GetAmountType(ledName, ManifestDataHolder.GetString2(44536))
                        Dim newLedger As DataRow = dtTxdCtyList_xls.Rows.Add(EnumLookup.GetInt(312444), ledName, ledLabel, ledParent, Math.Abs(ledAmount), ledSide, ledType, ManifestDataHolder.GetString2(267164), rate)
                    Catch ex As Exception
                    End Try
                Next

                ' A difference row is always added on this path. A value above the threshold keeps
                ' its sign on side key 434550; anything else is stored as its absolute value on
                ' side key 434563.
                If OpeningDiff > EnumLookup.GetConstant(312484) Then
                    Dim diffRow As DataRow = dtTxdCtyList_xls.Rows.Add(EnumLookup.GetInt(312500), ManifestDataHolder.GetString2(435068), "", "", OpeningDiff, ManifestDataHolder.GetString2(434550), ManifestDataHolder.GetString2(108174), ManifestDataHolder.GetString2(267164), rate)
                Else
                    Dim diffRow As DataRow = dtTxdCtyList_xls.Rows.Add(EnumLookup.GetInt(312544), ManifestDataHolder.GetString2(435068), "", "", Math.Abs(OpeningDiff), ManifestDataHolder.GetString2(434563), ManifestDataHolder.GetString2(108174), ManifestDataHolder.GetString2(267164), rate)
                End If
                dtTxdCtyList_xls.AcceptChanges()
                Try
                    Dim plAmount As Double = EnumLookup.GetConstant(312580)
                    Try
                        ' Two aggregates over xbrldata, filtered by StrPrd, give an opening and a
                        ' closing figure. A Compute over no rows returns DBNull, which CDbl
                        ' rejects, so an empty period lands in the Catch below.
                        Dim openingAmt As Double = CDbl(xbrldata.Compute(ManifestDataHolder.GetString2(435121), ManifestDataHolder.GetString2(435164) & StrPrd & ManifestDataHolder.GetString2(12688)))
                        Dim closingAmt As Double = CDbl(xbrldata.Compute(ManifestDataHolder.GetString2(435179), ManifestDataHolder.GetString2(435164) & StrPrd & ManifestDataHolder.GetString2(12688)))
                        Dim diff As Double = openingAmt - closingAmt
                        ' Formatting with the pattern under key 58274 and parsing back rounds the
                        ' difference to that pattern's precision before it is staged.
                        plAmount = CDbl(diff.ToString(ManifestDataHolder.GetString2(58274)))
                        ' sno is never assigned in this method, so the opening, closing and profit
                        ' rows all carry Integer's default of 0 as their serial.
                        If openingAmt > EnumLookup.GetConstant(312588) Then
                            Dim openRow As DataRow = dtTxdCtyList_xls.Rows.Add(sno, ManifestDataHolder.GetString2(435224), "", ManifestDataHolder.GetString2(435253), openingAmt, ManifestDataHolder.GetString2(434550), ManifestDataHolder.GetString2(108167), ManifestDataHolder.GetString2(267164), rate)
                        Else
                            Dim openRow As DataRow = dtTxdCtyList_xls.Rows.Add(sno, ManifestDataHolder.GetString2(435224), "", ManifestDataHolder.GetString2(435253), Math.Abs(openingAmt), ManifestDataHolder.GetString2(434563), ManifestDataHolder.GetString2(108167), ManifestDataHolder.GetString2(267164), rate)
                        End If
                        ' The closing row uses the opposite side mapping from the opening row: a
                        ' value above the threshold goes to side key 434563 here but to key 434550
                        ' above.
                        If closingAmt > EnumLookup.GetConstant(312676) Then
                            Dim closeRow As DataRow = dtTxdCtyList_xls.Rows.Add(sno, ManifestDataHolder.GetString2(435286), "", ManifestDataHolder.GetString2(435253), closingAmt, ManifestDataHolder.GetString2(434563), ManifestDataHolder.GetString2(108167), ManifestDataHolder.GetString2(267164), rate)
                        Else
                            Dim closeRow As DataRow = dtTxdCtyList_xls.Rows.Add(sno, ManifestDataHolder.GetString2(435286), "", ManifestDataHolder.GetString2(435253), Math.Abs(closingAmt), ManifestDataHolder.GetString2(434550), ManifestDataHolder.GetString2(108167), ManifestDataHolder.GetString2(267164), rate)
                        End If
                        ' The profit row is staged with the group kind string (key 269780), while
                        ' the opening and closing rows use the ledger kind string (key 267164).
                        If plAmount > EnumLookup.GetConstant(312764) Then
                            Dim plRow As DataRow = dtTxdCtyList_xls.Rows.Add(sno, ManifestDataHolder.GetString2(435253), "", "", plAmount, ManifestDataHolder.GetString2(434550), ManifestDataHolder.GetString2(108167), ManifestDataHolder.GetString2(269780), rate)
                        Else
                            Dim plRow As DataRow = dtTxdCtyList_xls.Rows.Add(sno, ManifestDataHolder.GetString2(435253), "", "", Math.Abs(plAmount), ManifestDataHolder.GetString2(434563), ManifestDataHolder.GetString2(108167), ManifestDataHolder.GetString2(269780), rate)
                        End If
                    Catch ex As Exception
                        ' The error is shown, but rows already added before the failure stay
                        ' staged and are still saved below.
                        Dim plError As DialogResult = MessageBox.Show(ex.Message & ManifestDataHolder.GetString2(435315))
                        plAmount = EnumLookup.GetConstant(312852)
                    End Try
                    dtTxdCtyList_xls.AcceptChanges()
                    ' The second AcceptChanges makes sure the profit rows are part of the table
                    ' before SaveTrialData selects from it.
                    SaveTrialData()
                Catch ex As Exception
                End Try
            Catch ex As Exception
            End Try
        ElseIf rbtn_xls.Checked Then
            Try
                If CStr(txt_xls.Text) = "" Then
                    Dim ex2 As DialogResult = MessageBox.Show("Please select file to import.")
                    Exit Sub
                End If
                ' ImportXLS works on the rows loadXls staged when the file was browsed; the file
                ' is not read again here, so changing the path text without browsing imports the
                ' older rows.
                ImportXLS()
            Catch ex As Exception
            End Try
        Else
            Try
                ' A fresh table per run lets AddParentNodes stage each group at most once per
                ' import.
                TxdCltNme = New Hashtable
                'Check Master xml file selected or not..
                If CStr(txt_MasterPath.Text) = "" Then
                    Dim ex2 As DialogResult = MessageBox.Show("Please select Master File.")
                    Exit Sub
                End If

                'Check Trial xml file selected or not..
                If CStr(txt_TrialPath.Text) = "" Then
                    Dim ex2 As DialogResult = MessageBox.Show("Please select Trial File.")
                    Exit Sub
                End If
                ' Same currency rule as the other paths; an unknown item keeps the EnumLookup
                ' default.
                Dim xmlRate As Double = EnumLookup.GetConstant(312872)
                If CStr(WebCombo1.SelectedItem) = "INR" Then
                    xmlRate = CDbl(AppSettings.Original)
                ElseIf CStr(WebCombo1.SelectedItem) = "USD" Then
                    xmlRate = CDbl(AppSettings.Current)
                End If
                ' The lists and staging table are reset before any nodes are read, so an exception
                ' during selection leaves an empty staging table rather than a mixed one.
                Load_dtTxdCtyList_xls()
                PeriodIdList.Clear()
                Result_CtxIdList.Clear()
                NewCtxIdList.Clear()
                ' The first progress window only reports the five node selections and is closed
                ' before the per-entry window opens.
                SessionState.StartProgress(EnumLookup.GetInt(312888), EnumLookup.GetInt(312892))
                SessionState.ToStr(ManifestDataHolder.GetString2(321362), EnumLookup.GetInt(312896), EnumLookup.GetInt(312900))
                ' The node lists come from both documents; dtTxdCtyListStart and pfcActPrd are
                ' selected from the master, and the other three come from the trial document and
                ' are indexed together in the loop.
                dtTxdCtyListStart = CTYStartXml.SelectNodes(ManifestDataHolder.GetString2(435521))
                SessionState.ToStr(ManifestDataHolder.GetString2(321362), EnumLookup.GetInt(312904), EnumLookup.GetInt(312908))
                pfcActPrd = CTYStartXml.SelectNodes(ManifestDataHolder.GetString2(435632))
                SessionState.ToStr(ManifestDataHolder.GetString2(321362), EnumLookup.GetInt(312912), EnumLookup.GetInt(312916))
                dtTxdCtyList = CTYEndXml.SelectNodes(ManifestDataHolder.GetString2(435745))
                SessionState.ToStr(ManifestDataHolder.GetString2(321362), EnumLookup.GetInt(312920), EnumLookup.GetInt(312924))
                dtTxdCtyListTmp = CTYEndXml.SelectNodes(ManifestDataHolder.GetString2(435808))
                SessionState.ToStr(ManifestDataHolder.GetString2(321362), EnumLookup.GetInt(312928), EnumLookup.GetInt(312932))
                dtTxdCtyListEnd = CTYEndXml.SelectNodes(ManifestDataHolder.GetString2(435893))
                SessionState.CloseProcessWindow()
                ' The progress maximum is the entry count minus an EnumLookup value.
                SessionState.StartProgress(EnumLookup.GetInt(312936), dtTxdCtyList.Count - EnumLookup.GetInt(312940))
                Dim plValue As Double = EnumLookup.GetConstant(312944)
                Dim plSide As String = ManifestDataHolder.GetString2(434563)
                Try
                    ' total collects, for root groups of one type and for the profit entry,
                    ' amounts on side key 434563 minus amounts on any other side; it decides the
                    ' difference row after the loop.
                    Dim total As Double = EnumLookup.GetConstant(312952)
                    Dim debitSide As String = ManifestDataHolder.GetString2(434563)
                    For idx As Integer = 0 To dtTxdCtyList.Count - 1
                        ' counter rises once per trial entry, including entries that stage
                        ' nothing, so serials can have gaps.
                        counter = counter + EnumLookup.GetInt(312968)
                        SessionState.ToStr(ManifestDataHolder.GetString2(343146) & dtTxdCtyList(idx).InnerText & ManifestDataHolder.GetString2(26516), EnumLookup.GetInt(312972), EnumLookup.GetInt(312976))
                        Dim openBal As Double = EnumLookup.GetConstant(312980)
                        Dim closeBal As Double = EnumLookup.GetConstant(312988)
                        Dim side As String = ""
                        Dim net As Double = EnumLookup.GetConstant(312996)
                        Dim masterNode, ledgerNode As XmlNode
                        Try
                            ' XmlNodeList returns Nothing for an index past its end, and reading
                            ' InnerText then throws. The Catch turns a missing or unreadable
                            ' opening value into an EnumLookup constant instead of skipping the
                            ' entry.
                            openBal = Val(dtTxdCtyListTmp(idx).InnerText)
                        Catch ex As Exception
                            openBal = EnumLookup.GetConstant(313004)
                        End Try
                        Try
                            closeBal = Val(dtTxdCtyListEnd(idx).InnerText)
                        Catch ex As Exception
                            closeBal = EnumLookup.GetConstant(313012)
                        End Try
                        ' The two trial values are added, not subtracted, so they are expected to
                        ' carry their own signs.
                        net = openBal + closeBal
                        ' Side follows the sign of net against two thresholds. A net between them
                        ' leaves side empty, and later comparisons with debitSide then treat it as
                        ' the other side.
                        If net > EnumLookup.GetConstant(313020) Then
                            side = ManifestDataHolder.GetString2(434550)
                        ElseIf net < EnumLookup.GetConstant(313028) Then
                            side = ManifestDataHolder.GetString2(434563)
                        End If
                        Dim isProfitLoss As Boolean = TextNormalizer.Normalize(dtTxdCtyList(idx).InnerText).Contains(TextNormalizer.NormalizeKey(ManifestDataHolder.GetString2(435978)))
                        ' Exact lookups first: the group path and the ledger path built from the
                        ' texts under keys 436005 and 436130, with the name quoted by
                        ' EncaseXpathString. Both can match, in which case the ledger branch below
                        ' wins.
                        masterNode = CTYStartXml.SelectSingleNode(ManifestDataHolder.GetString2(436005) & WebControlCS.UtilHelper.EncaseXpathString(dtTxdCtyList(idx).InnerText) & ManifestDataHolder.GetString2(26361))
                        ledgerNode = CTYStartXml.SelectSingleNode(ManifestDataHolder.GetString2(436130) & WebControlCS.UtilHelper.EncaseXpathString(dtTxdCtyList(idx).InnerText) & ManifestDataHolder.GetString2(26361))
                        If masterNode Is Nothing Then
                            ' Fallback search through a nested element; the match sits two levels
                            ' below the entry, so climbing ParentNode twice returns the entry
                            ' itself.
                            masterNode = CTYStartXml.SelectSingleNode(ManifestDataHolder.GetString2(436257) & SessionState.XPathText(dtTxdCtyList(idx).InnerText) & ManifestDataHolder.GetString2(436439))
                            If masterNode IsNot Nothing Then
                                masterNode = masterNode.ParentNode.ParentNode
                            End If
                        End If
                        ' The ledger fallback runs only when neither exact lookup nor the group
                        ' fallback found anything.
                        If ledgerNode Is Nothing And masterNode Is Nothing Then
                            ledgerNode = CTYStartXml.SelectSingleNode(ManifestDataHolder.GetString2(436444) & SessionState.XPathText(dtTxdCtyList(idx).InnerText) & ManifestDataHolder.GetString2(436439))
                            If ledgerNode IsNot Nothing Then
                                ledgerNode = ledgerNode.ParentNode.ParentNode
                            End If
                        End If
                        ' A group is staged only if no ledger of that name exists. After staging,
                        ' Continue For skips the ledger and profit checks for this entry.
                        If (masterNode Is Nothing) = False And ledgerNode Is Nothing Then
                            Dim grpNode As XmlNode = masterNode
                            Dim grpName As String = ""
                            Dim grpLabel As String = ""
                            Dim grpParent As String = ""
                            Dim grpType As String = ""
                            Try
                                grpName = grpNode.Attributes.GetNamedItem(ManifestDataHolder.GetString2(436628)).InnerText
                                grpLabel = grpNode.Attributes.GetNamedItem(ManifestDataHolder.GetString2(436637)).InnerText
                                ' SelectSingleNode returns Nothing when the parent element is
                                ' missing, and InnerText then throws; the Catch skips the whole
                                ' entry without staging it.
                                grpParent = grpNode.SelectSingleNode(ManifestDataHolder.GetString2(436662)).InnerText
                                If CStr(grpParent) = "" Then
                                    grpType = grpNode.SelectSingleNode(ManifestDataHolder.GetString2(436675)).InnerText
                                Else
                                    grpType = GetAmountType(grpName, ManifestDataHolder.GetString2(44524))
                                End If
                                ' Only root groups whose normalized type equals key 436694 feed
                                ' total. Example: such roots with nets of 100 on side key 434563
                                ' and 70 on another side leave total at 30.
                                If CStr(SessionState.Clean(grpParent)) = "" And TextNormalizer.Normalize(CStr(SessionState.Clean(grpType))) = ManifestDataHolder.GetString2(436694) Then
                                    If side = debitSide Then
                                        total += Math.Abs(net)
                                    Else
                                        total -= Math.Abs(net)
                                    End If
                                End If
                                ' Amounts are staged as absolute values with the computed side;
                                ' the group kind string (key 269780) marks the row's origin.
                                Dim newGroup As DataRow = dtTxdCtyList_xls.Rows.Add(counter, grpName, grpLabel, grpParent, Math.Abs(net), side, grpType, ManifestDataHolder.GetString2(269780), xmlRate)
                                Continue For
                            Catch ex As Exception
                                Continue For
                            End Try
                        End If
                        ' Ledger entries stage one row with the ledger kind string (key 267164)
                        ' and the type from GetAmountType, which climbs the master document to the
                        ' root group.
                        If ledgerNode IsNot Nothing Then
                            Dim ledNode As XmlNode = ledgerNode
                            Dim ledName As String = ""
                            Dim ledLabel As String = ""
                            Dim ledParent As String = ""
                            Dim ledType As String = ""
                            Try
                                ledName = ledNode.Attributes.GetNamedItem(ManifestDataHolder.GetString2(436628)).InnerText
                                Dim nameCompare As Integer = String.Compare(ledName, ManifestDataHolder.GetString2(436701), EnumLookup.GetInt(313104) <> 0)
                                ledLabel = ledNode.Attributes.GetNamedItem(ManifestDataHolder.GetString2(436637)).InnerText
                                ledParent = ledNode.SelectSingleNode(ManifestDataHolder.GetString2(436662)).InnerText
                                ledType = GetAmountType(ledName, ManifestDataHolder.GetString2(44536))
                                Dim newLedger As DataRow = dtTxdCtyList_xls.Rows.Add(counter, ledName, ledLabel, ledParent, Math.Abs(net), side, ledType, ManifestDataHolder.GetString2(267164), xmlRate)
                                Continue For
                            Catch ex As Exception
                                Continue For
                            End Try
                        End If
                        ' Reached only for entries found neither as group nor as ledger. The entry
                        ' whose normalized name equals key 436762 sets plValue and plSide, adds to
                        ' total, and stages four fixed rows: opening, closing, a third row under
                        ' key 436789, and the profit row with the group kind.
                        If TextNormalizer.Normalize(dtTxdCtyList(idx).InnerText) = ManifestDataHolder.GetString2(436762) Then
                            plValue = Math.Abs(openBal + closeBal)
                            plSide = side
                            If side = debitSide Then
                                total += Math.Abs(net)
                            Else
                                total -= Math.Abs(net)
                            End If
                            Dim openRow As DataRow = dtTxdCtyList_xls.Rows.Add(counter, ManifestDataHolder.GetString2(435224), "", ManifestDataHolder.GetString2(435253), plValue, side, ManifestDataHolder.GetString2(108167), ManifestDataHolder.GetString2(267164), xmlRate)
                            Dim closeRow As DataRow = dtTxdCtyList_xls.Rows.Add(counter, ManifestDataHolder.GetString2(435286), "", ManifestDataHolder.GetString2(435253), EnumLookup.GetInt(313220), side, ManifestDataHolder.GetString2(108167), ManifestDataHolder.GetString2(267164), xmlRate)
                            Dim otherRow As DataRow = dtTxdCtyList_xls.Rows.Add(counter, ManifestDataHolder.GetString2(436789), "", "", EnumLookup.GetInt(313264), side, ManifestDataHolder.GetString2(108167), ManifestDataHolder.GetString2(267164), xmlRate)
                            Dim plRow As DataRow = dtTxdCtyList_xls.Rows.Add(counter, ManifestDataHolder.GetString2(435253), "", "", plValue, side, ManifestDataHolder.GetString2(108167), ManifestDataHolder.GetString2(269780), xmlRate)
                        End If
                    Next
                    SessionState.CloseProcessWindow()
                    ' The difference row gets the next serial after the last entry.
                    counter = counter + EnumLookup.GetInt(313328)
                    ' Unlike the ODBC path, no difference row is added when total sits between the
                    ' two thresholds. A positive total goes to side key 434563 and a negative one
                    ' to key 434550 as an absolute value; in the earlier example, 30 is staged on
                    ' side key 434563 if it clears the first threshold.
                    If total > EnumLookup.GetConstant(313332) Then
                        Dim diffRow As DataRow = dtTxdCtyList_xls.Rows.Add(counter, ManifestDataHolder.GetString2(435068), "", "", total, ManifestDataHolder.GetString2(434563), ManifestDataHolder.GetString2(108174), ManifestDataHolder.GetString2(267164), xmlRate)
                    ElseIf total < EnumLookup.GetConstant(313380) Then
                        Dim diffRow As DataRow = dtTxdCtyList_xls.Rows.Add(counter, ManifestDataHolder.GetString2(435068), "", "", Math.Abs(total), ManifestDataHolder.GetString2(434550), ManifestDataHolder.GetString2(108174), ManifestDataHolder.GetString2(267164), xmlRate)
                    End If
                Catch ex As Exception
                    SessionState.CloseProcessWindow()
                End Try
                Try
                    ' Folds plValue into the first row matching filter 436818. On the same side as
                    ' plSide the value is subtracted, and if the result falls low enough the side
                    ' flips and the absolute value is kept. On the other side it is added.
                    ' Example: that row holds 500 on plSide's side and plValue is 200; the first
                    ' test checks 300 against the threshold, and if it passes the row becomes 300.
                    If plValue <> EnumLookup.GetConstant(313428) Then
                        If dtTxdCtyList_xls.Select(ManifestDataHolder.GetString2(436818)).Length > EnumLookup.GetInt(313436) Then
                            ' Each Select call runs the filter again and returns the same first
                            ' row, so the reads and writes in this block all touch one staged row.
                            If dtTxdCtyList_xls.Select(ManifestDataHolder.GetString2(436818))(0)(ManifestDataHolder.GetString2(218176)) = plSide Then
                                If CDbl(dtTxdCtyList_xls.Select(ManifestDataHolder.GetString2(436818))(0)(ManifestDataHolder.GetString2(21383))) - plValue > EnumLookup.GetConstant(313452) Then
                                    dtTxdCtyList_xls.Select(ManifestDataHolder.GetString2(436818))(0)(ManifestDataHolder.GetString2(21383)) = CDbl(dtTxdCtyList_xls.Select(ManifestDataHolder.GetString2(436818))(0)(ManifestDataHolder.GetString2(21383))) - plValue
                                ElseIf CDbl(dtTxdCtyList_xls.Select(ManifestDataHolder.GetString2(436879))(0)(ManifestDataHolder.GetString2(21383))) - plValue < EnumLookup.GetConstant(313472) Then
                                    If plSide = ManifestDataHolder.GetString2(434563) Then
                                        dtTxdCtyList_xls.Select(ManifestDataHolder.GetString2(436818))(0)(ManifestDataHolder.GetString2(21383)) = Math.Abs(CDbl(dtTxdCtyList_xls.Select(ManifestDataHolder.GetString2(436818))(0)(ManifestDataHolder.GetString2(21383))) - plValue)
                                        dtTxdCtyList_xls.Select(ManifestDataHolder.GetString2(436818))(0)(ManifestDataHolder.GetString2(218176)) = ManifestDataHolder.GetString2(434550)
                                    ElseIf plSide = ManifestDataHolder.GetString2(434550) Then
                                        dtTxdCtyList_xls.Select(ManifestDataHolder.GetString2(436818))(0)(ManifestDataHolder.GetString2(21383)) = Math.Abs(CDbl(dtTxdCtyList_xls.Select(ManifestDataHolder.GetString2(436818))(0)(ManifestDataHolder.GetString2(21383))) - plValue)
                                        dtTxdCtyList_xls.Select(ManifestDataHolder.GetString2(436818))(0)(ManifestDataHolder.GetString2(218176)) = ManifestDataHolder.GetString2(434563)
                                    End If
                                End If
                            ElseIf CDbl(dtTxdCtyList_xls.Select(ManifestDataHolder.GetString2(436818))(0)(ManifestDataHolder.GetString2(21383))) + plValue > EnumLookup.GetConstant(313516) Then
                                dtTxdCtyList_xls.Select(ManifestDataHolder.GetString2(436818))(0)(ManifestDataHolder.GetString2(21383)) = CDbl(dtTxdCtyList_xls.Select(ManifestDataHolder.GetString2(436818))(0)(ManifestDataHolder.GetString2(21383))) + plValue
                            ElseIf CDbl(dtTxdCtyList_xls.Select(ManifestDataHolder.GetString2(436818))(0)(ManifestDataHolder.GetString2(21383))) + plValue < EnumLookup.GetConstant(313536) Then
                                If plSide = ManifestDataHolder.GetString2(434563) Then
                                    dtTxdCtyList_xls.Select(ManifestDataHolder.GetString2(436818))(0)(ManifestDataHolder.GetString2(21383)) = Math.Abs(CDbl(dtTxdCtyList_xls.Select(ManifestDataHolder.GetString2(436818))(0)(ManifestDataHolder.GetString2(21383))) + plValue)
                                    dtTxdCtyList_xls.Select(ManifestDataHolder.GetString2(436818))(0)(ManifestDataHolder.GetString2(218176)) = ManifestDataHolder.GetString2(434563)
                                ElseIf plSide = ManifestDataHolder.GetString2(434550) Then
                                    dtTxdCtyList_xls.Select(ManifestDataHolder.GetString2(436818))(0)(ManifestDataHolder.GetString2(21383)) = Math.Abs(CDbl(dtTxdCtyList_xls.Select(ManifestDataHolder.GetString2(436818))(0)(ManifestDataHolder.GetString2(21383))) + plValue)
                                    dtTxdCtyList_xls.Select(ManifestDataHolder.GetString2(436818))(0)(ManifestDataHolder.GetString2(218176)) = ManifestDataHolder.GetString2(434550)
                                End If
                            End If
                        End If
                    End If
                    dtTxdCtyList_xls.AcceptChanges()
                    ' Saving happens only if the adjustment block finished; an exception there is
                    ' shown and nothing is written.
                    SaveTrialData()
                Catch ex As Exception
                    SessionState.ShowError(ex.Message)
                End Try
            Catch ex As Exception
                SessionState.ShowError(ex.Message)
            End Try
        End If
        ' Reached after every branch unless an early validation exited, so the tree refreshes and
        ' the form closes even when an import failed silently.
        FormRegistry.TagTrialForm.RefreshTrialTree()
        Me.Close()
    End Sub

    ''' <summary>
    ''' Stages the group named by node's text and then each ancestor, using the parent element of
    ''' each found group. counter is ByRef so serials continue across the recursion. TxdCltNme stops
    ''' a group from being staged twice and stops the walk at a group already seen. A missing lookup
    ''' or element throws and is caught, which ends the walk quietly.
    ''' </summary>
    Private Sub AddParentNodes(ByVal node As XmlNode, ByRef counter As Integer, ByVal rate As Double)
        Try
            Dim foundNode As XmlNode = CTYStartXml.SelectSingleNode(ManifestDataHolder.GetString2(436005) & WebControlCS.UtilHelper.EncaseXpathString(node.InnerText) & ManifestDataHolder.GetString2(26361))
            If foundNode Is Nothing Then
                foundNode = CTYStartXml.SelectSingleNode(ManifestDataHolder.GetString2(436257) & SessionState.XPathText(node.InnerText) & ManifestDataHolder.GetString2(436439))
                If foundNode IsNot Nothing Then
                    ' Two ParentNode steps climb from the matched nested element back to the group
                    ' itself, as in the XML import.
                    foundNode = foundNode.ParentNode.ParentNode
                End If
            End If
            Dim grpNode As XmlNode = foundNode
            Dim grpName As String = ""
            Dim grpLabel As String = ""
            Dim grpParent As String = ""
            Dim grpType As String = ""
            Dim side As String = ""
            Dim amount As Double = EnumLookup.GetConstant(313576)
            Dim total As Double = EnumLookup.GetConstant(313584)
            Dim debitSide As String = ManifestDataHolder.GetString2(434563)
            grpName = grpNode.Attributes.GetNamedItem(ManifestDataHolder.GetString2(436628)).InnerText
            ' Hashtable indexing returns Nothing for an absent key, so only unseen names are
            ' staged.
            If TxdCltNme(grpName) Is Nothing Then
                grpLabel = grpNode.Attributes.GetNamedItem(ManifestDataHolder.GetString2(436637)).InnerText
                grpParent = grpNode.SelectSingleNode(ManifestDataHolder.GetString2(436662)).InnerText
                If CStr(grpParent) = "" Then
                    grpType = grpNode.SelectSingleNode(ManifestDataHolder.GetString2(436675)).InnerText
                Else
                    grpType = GetAmountType(grpName, ManifestDataHolder.GetString2(44524))
                End If
                ' side is still empty here, so the comparison with debitSide always takes the
                ' subtracting branch; total is local and discarded when the method returns.
                If CStr(SessionState.Clean(grpParent)) = "" And TextNormalizer.Normalize(CStr(SessionState.Clean(grpType))) = ManifestDataHolder.GetString2(436694) Then
                    If side = debitSide Then
                        total += Math.Abs(amount)
                    Else
                        total -= Math.Abs(amount)
                    End If
                End If
                counter = counter + EnumLookup.GetInt(313616)
                ' The staged amount is the EnumLookup start value, not a figure from the trial
                ' document, and the side is empty.
                Dim newGroup As DataRow = dtTxdCtyList_xls.Rows.Add(counter, grpName, grpLabel, grpParent, Math.Abs(amount), side, grpType, ManifestDataHolder.GetString2(269780), rate)
                ' Recorded before recursing, so a parent chain that comes back to this group stops
                ' instead of looping.
                TxdCltNme.Add(grpName, grpName)
                If CStr(SessionState.Clean(grpNode.SelectSingleNode(ManifestDataHolder.GetString2(436662)).InnerText)) <> "" Then
                    ' The parent element node itself is passed, so the next call searches by its
                    ' InnerText, which is the parent's name.
                    AddParentNodes(grpNode.SelectSingleNode(ManifestDataHolder.GetString2(436662)), counter, rate)
                End If
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Climbs from an element to its root group and returns the root's type. kind tells whether the
    ''' current name is a ledger (key 44536) or a group (key 44524), and every step upward switches
    ''' to group. With RadBtn_Tally checked it reads DtElements and xbrldata; otherwise it reads
    ''' CTYStartXml. Example: ledger L under group G under root R goes L to G to R, and R's type is
    ''' returned. Failed lookups throw to the caller.
    ''' </summary>
    Private Function GetAmountType(ByVal elementName As String, ByVal kindName As String) As String
        Dim ledgerRow As DataRow = Nothing
        Dim groupRow As DataRow = Nothing
        Dim name As String = elementName
        Dim kind As String = kindName
        Dim node As XmlNode = Nothing
        Do
            If kind = ManifestDataHolder.GetString2(44536) Then
                If RadBtn_Tally.Checked Then
                    ' If no DtElements row matches, ledgerRow stays Nothing and reading its parent
                    ' throws a NullReferenceException to the caller.
                    If DtElements.Select(ManifestDataHolder.GetString2(435164) & SessionState.ToStr(name) & ManifestDataHolder.GetString2(12688)).Length > EnumLookup.GetInt(313668) Then
                        ledgerRow = DtElements.Select(ManifestDataHolder.GetString2(435164) & SessionState.ToStr(name) & ManifestDataHolder.GetString2(12688))(0)
                    End If
                    name = CStr(SessionState.Clean(ledgerRow(ManifestDataHolder.GetString2(434612))))
                    ' A parent other than the sentinel text under key 434627 means there is a
                    ' group above, so the loop continues as a group. A ledger with no parent
                    ' returns the type under key 108174 at once.
                    If CStr(name) <> ManifestDataHolder.GetString2(434627) Then
                        kind = ManifestDataHolder.GetString2(44524)
                        Continue Do
                    End If
                    Return ManifestDataHolder.GetString2(108174)
                End If
                ' XML ledgers are found through the ledger path; their parent element text is the
                ' next group name, and empty text ends the climb with key 108174.
                name = CTYStartXml.SelectSingleNode(ManifestDataHolder.GetString2(436130) & WebControlCS.UtilHelper.EncaseXpathString(name) & ManifestDataHolder.GetString2(26361)).SelectSingleNode(ManifestDataHolder.GetString2(436662)).InnerText
                If CStr(name) <> "" Then
                    kind = ManifestDataHolder.GetString2(44524)
                    Continue Do
                End If
                Return ManifestDataHolder.GetString2(108174)
            End If
            If RadBtn_Tally.Checked Then
                If xbrldata.Select(ManifestDataHolder.GetString2(435164) & SessionState.ToStr(name) & ManifestDataHolder.GetString2(12688)).Length > EnumLookup.GetInt(313684) Then
                    groupRow = xbrldata.Select(ManifestDataHolder.GetString2(435164) & SessionState.ToStr(name) & ManifestDataHolder.GetString2(12688))(0)
                End If
                ' With a real parent the climb continues. At the root, the column keyed 436926
                ' decides the type: a match with key 45514 gives key 108174, anything else key
                ' 108167.
                If CStr(SessionState.Clean(groupRow(ManifestDataHolder.GetString2(434612)))) <> ManifestDataHolder.GetString2(434627) Then
                    name = CStr(SessionState.Clean(groupRow(ManifestDataHolder.GetString2(434612))))
                    kind = ManifestDataHolder.GetString2(44524)
                    Continue Do
                End If
                If CStr(SessionState.Clean(groupRow(ManifestDataHolder.GetString2(436926)))) = ManifestDataHolder.GetString2(45514) Then
                    Return ManifestDataHolder.GetString2(108174)
                End If
                Return ManifestDataHolder.GetString2(108167)
            End If
            ' XML groups have no sentinel; empty parent text marks the root, and the loop exits to
            ' read that root node's type element.
            node = CTYStartXml.SelectSingleNode(ManifestDataHolder.GetString2(436005) & WebControlCS.UtilHelper.EncaseXpathString(name) & ManifestDataHolder.GetString2(26361))
            If CStr(node.SelectSingleNode(ManifestDataHolder.GetString2(436662)).InnerText) = "" Then
                Exit Do
            End If
            name = node.SelectSingleNode(ManifestDataHolder.GetString2(436662)).InnerText
            kind = ManifestDataHolder.GetString2(44524)
        Loop
        ' node is the root group found by the last iteration; a missing type element throws here.
        Return node.SelectSingleNode(ManifestDataHolder.GetString2(436675)).InnerText
    End Function

    ''' <summary>
    ''' Turns a separated list into a quoted, joined list. The check looks for the text under key
    ''' 12688, but the split uses the character from an EnumLookup code, so both must agree. Each
    ''' part is wrapped in the text under key 7054, parts are joined with key 436947, the whole is
    ''' wrapped with keys 436958 and 43345, and Mid then drops leading characters. Input without the
    ''' separator is returned unchanged.
    ''' </summary>
    Private Function BuildInList(ByVal values As String) As String
        Dim result As String = ""
        If values.Contains(ManifestDataHolder.GetString2(12688)) Then
            Dim source As String = values
            Dim separators As Char() = New Char() {ChrW(EnumLookup.GetInt(313712))}
            Dim parts As String() = source.Split(separators)
            For Each part As String In parts
                If result <> "" Then
                    result = result & ManifestDataHolder.GetString2(436947)
                End If
                result = result & ManifestDataHolder.GetString2(7054) & part & ManifestDataHolder.GetString2(7054)
            Next
            result = ManifestDataHolder.GetString2(436958) & result & ManifestDataHolder.GetString2(43345)
            ' Mid starts at an EnumLookup position and takes the full length, so only the prefix
            ' before that position is removed.
            result = Mid(result, EnumLookup.GetInt(313728), Len(result))
        Else
            result = values
        End If
        Return result
    End Function

    Private Sub frm_SelectTallyXml_Load(ByVal e As Object, ByVal f As System.EventArgs) Handles MyBase.Load
        ' StrPrd is passed in to be filled here; the ODBC profit computation uses it as a filter,
        ' so it must hold a value by the time of import.
        SessionState.ReadSetting(StrPrd)
    End Sub

    Private Sub btnClose(ByVal e As System.Object, ByVal f As System.EventArgs) Handles btn_Close.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Nothing happens here; control visibility for this button is set by rbtn_CheckedChanged,
    ''' which handles the same event.
    ''' </summary>
    Private Sub RadBtn_Tally_CheckedChanged(ByVal e As Object, ByVal f As System.EventArgs) Handles RadBtn_Tally.CheckedChanged
    End Sub

    Private Sub RadBtn_XML_CheckedChanged(ByVal e As Object, ByVal f1 As System.EventArgs) Handles RadBtn_XML.CheckedChanged
        ' Grp_XML's visibility is set from a constant, whatever the button's new state.
        Grp_XML.Visible = EnumLookup.GetInt(313732) <> 0
    End Sub

    ''' <summary>
    ''' Browsing for the workbook also stages its rows through loadXls, so the later import works on
    ''' the file as it was read at this moment. Any error during selection or loading is dropped
    ''' without a message.
    ''' </summary>
    Private Sub btn_xls_Click(ByVal e As System.Object, ByVal f As System.EventArgs) Handles btn_xls.Click
        Try
            Dim OFD_Trial As OpenFileDialog

            OFD_Trial = New OpenFileDialog()

            OFD_Trial.Title = "select file"
            OFD_Trial.Filter = "Excel file (*.xls or *.xlsx)|*.xls*"
            If OFD_Trial.ShowDialog() = Windows.Forms.DialogResult.OK Then
                txt_xls.Text = OFD_Trial.FileName
                loadXls()
            End If
        Catch ex3 As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Removes trailing characters whose codes fall within an inclusive range given by two
    ''' EnumLookup values. Replace removes every occurrence of such a character in the whole string,
    ''' not just the last one, and the loop repeats until the last character is outside the range.
    ''' An empty string makes Asc throw an ArgumentException.
    ''' </summary>
    Private Function ReplaceAllOcrassembly(ByVal s As String) As String
        Dim lastChar As String = Strings.Right(CStr(s), EnumLookup.GetInt(313740))
        ' The two negated comparisons mean the loop runs while the code is at least the lower
        ' bound and at most the upper bound.
        While (Asc(lastChar) < EnumLookup.GetInt(313748)) = False And (Asc(lastChar) > EnumLookup.GetInt(313756)) = False
            s = Replace(s, lastChar, "")
            lastChar = Strings.Right(CStr(s), EnumLookup.GetInt(313744))
        End While
        Return CStr(s)
    End Function

    ''' <summary>
    ''' Reads the workbook's first listed table into dtImportApp, then stages its rows. Rows without
    ''' a value in the column keyed 437307 are copied directly. Rows with one stage that group once
    ''' and then its children, with AddChildLedgers descending further. Names are made unique by
    ''' appending the count of earlier matches. Any exception ends staging where it stopped, without
    ''' a message.
    ''' </summary>
    Private Sub loadXls()
        Try
            If CStr(WebCombo1.SelectedItem) = "INR" Then
                Dim inrRate As Double = CDbl(AppSettings.Original)
            ElseIf CStr(WebCombo1.SelectedItem) = "USD" Then
                Dim usdRate As Double = CDbl(AppSettings.Current)
            End If
            Dim filePath As String = txt_xls.Text
            Dim cmd4 As OleDbCommand = New OleDbCommand
            Dim dadpt As OleDbDataAdapter = New OleDbDataAdapter
            ' The connection string is the text under key 437091, the file path, and the text
            ' under key 437186.
            Dim conString As String = ManifestDataHolder.GetString2(437091) & filePath & ManifestDataHolder.GetString2(437186)
            Dim New_con As OleDbConnection = New OleDbConnection(conString)
            New_con.Open()
            ' The sheet name is read from the provider's table list at an EnumLookup row index,
            ' from the column keyed 437255; a workbook with fewer tables throws here.
            Dim sheetName As String = New_con.GetOleDbSchemaTable(OleDbSchemaGuid.Tables, Nothing).Rows(EnumLookup.GetInt(313772))(ManifestDataHolder.GetString2(437255)).ToString
            dtImportApp = New DataTable
            cmd4 = New OleDbCommand(ManifestDataHolder.GetString2(437276) & sheetName & ManifestDataHolder.GetString2(26361), New_con)
            dadpt.SelectCommand = cmd4
            ' OleDbDataAdapter.Fill opens a closed connection itself and closes it again, so the
            ' sheet is still read after this Close.
            New_con.Close()
            Dim rowsFilled As Integer = dadpt.Fill(dtImportApp)
            ' Case sensitivity is set after the fill and governs the parent-filter Select calls
            ' made on dtImportApp later.
            dtImportApp.CaseSensitive = EnumLookup.GetInt(313776) <> 0
            ' The staging table is rebuilt before rows are added, so each browse replaces the
            ' previous workbook's rows.
            Load_dtTxdCtyList_xls()
            Dim rowCounter As Integer = EnumLookup.GetInt(313780)
            ALL_xbrl_ccodes = New Hashtable
            Dim dtSheets As DataTable = New DataTable
            Dim colSheet As DataColumn = dtSheets.Columns.Add(ManifestDataHolder.GetString2(25774), Type.GetType(ManifestDataHolder.GetString2(12530)))
            dtSheets.AcceptChanges()
            dtSheets.CaseSensitive = EnumLookup.GetInt(313784) <> 0
            ' An empty filter returns every sheet row, in table order.
            For Each xlsRow As DataRow In dtImportApp.Select("")
                Dim amountType As String = ""
                Dim newRow As DataRow = dtTxdCtyList_xls.NewRow
                ' No group value means a plain row: its fields are copied from the sheet, the
                ' label is empty, and the column keyed 135836 gets AppSettings.Original.
                If CStr(SessionState.Clean(xlsRow(ManifestDataHolder.GetString2(437307)))) = "" Then
                    newRow(ManifestDataHolder.GetString2(96981)) = SessionState.Clean(CStr(xlsRow(ManifestDataHolder.GetString2(96981)).ToString))
                    newRow(ManifestDataHolder.GetString2(218258)) = CStr(xlsRow(ManifestDataHolder.GetString2(218258)).ToString)
                    newRow(ManifestDataHolder.GetString2(432428)) = ""
                    newRow(ManifestDataHolder.GetString2(128399)) = CStr(SessionState.Clean(xlsRow(ManifestDataHolder.GetString2(437326))))
                    newRow(ManifestDataHolder.GetString2(21383)) = xlsRow(ManifestDataHolder.GetString2(21383))
                    newRow(ManifestDataHolder.GetString2(218176)) = CStr(xlsRow(ManifestDataHolder.GetString2(218176)).ToString)
                    newRow(ManifestDataHolder.GetString2(390365)) = CStr(xlsRow(ManifestDataHolder.GetString2(390365)).ToString)
                    newRow(ManifestDataHolder.GetString2(135836)) = AppSettings.Original
                    ' Counts staged rows already matching the normalized name. The first
                    ' occurrence keeps the bare name, and later ones get the count appended: a
                    ' third row with the same name becomes that name followed by 2.
                    Dim dupCount As Integer = CInt(CDbl(dtTxdCtyList_xls.Select(ManifestDataHolder.GetString2(437349) & CStr(TextConverter.Normalize(SessionState.ToStr(xlsRow(ManifestDataHolder.GetString2(218258))))) & ManifestDataHolder.GetString2(12688)).Length))
                    If dtTxdCtyList_xls.Select(ManifestDataHolder.GetString2(437349) & CStr(TextConverter.Normalize(SessionState.ToStr(xlsRow(ManifestDataHolder.GetString2(218258))))) & ManifestDataHolder.GetString2(12688)).Length = 0 Then
                        newRow(ManifestDataHolder.GetString2(437370)) = CStr(xlsRow(ManifestDataHolder.GetString2(218258)).ToString)
                    Else
                        newRow(ManifestDataHolder.GetString2(437370)) = xlsRow(ManifestDataHolder.GetString2(218258)).ToString & dupCount.ToString
                    End If
                    ' An empty type cell gives an empty type. Otherwise the trimmed text is
                    ' compared with key 12908: a match gives key 108174 and anything else key
                    ' 108167.
                    If CStr(SessionState.Clean(xlsRow(ManifestDataHolder.GetString2(79502)))) <> "" Then
                        If Trim(xlsRow(ManifestDataHolder.GetString2(79502)).ToString) = ManifestDataHolder.GetString2(12908) Then
                            amountType = ManifestDataHolder.GetString2(108174)
                        Else
                            amountType = ManifestDataHolder.GetString2(108167)
                        End If
                    Else
                        amountType = ""
                    End If
                    newRow(ManifestDataHolder.GetString2(79502)) = CStr(amountType)
                    dtTxdCtyList_xls.Rows.Add(newRow)
                Else
                    ' Each group name is staged once per load; later rows of the same group are
                    ' skipped entirely, children included, because the first occurrence already
                    ' pulled them in.
                    If ALL_xbrl_ccodes(xlsRow(ManifestDataHolder.GetString2(437307))) IsNot Nothing Then
                        Continue For
                    End If
                    ALL_xbrl_ccodes.Add(xlsRow(ManifestDataHolder.GetString2(437307)), xlsRow(ManifestDataHolder.GetString2(437307)))
                    ' The group row is a placeholder: serial and amount come from EnumLookup
                    ' values and the kind column gets the group kind string, so its real total
                    ' must come from ImportXLS rolling up its children.
                    newRow(ManifestDataHolder.GetString2(96981)) = EnumLookup.GetInt(313804)
                    newRow(ManifestDataHolder.GetString2(218258)) = CStr(xlsRow(ManifestDataHolder.GetString2(437307)).ToString)
                    newRow(ManifestDataHolder.GetString2(432428)) = ""
                    newRow(ManifestDataHolder.GetString2(128399)) = ""
                    newRow(ManifestDataHolder.GetString2(21383)) = EnumLookup.GetInt(313808)
                    newRow(ManifestDataHolder.GetString2(218176)) = CStr(xlsRow(ManifestDataHolder.GetString2(218176)).ToString)
                    newRow(ManifestDataHolder.GetString2(390365)) = ManifestDataHolder.GetString2(269780)
                    newRow(ManifestDataHolder.GetString2(135836)) = AppSettings.Original
                    Dim grpCount As Integer = CInt(CDbl(dtTxdCtyList_xls.Select(ManifestDataHolder.GetString2(437349) & CStr(TextConverter.Normalize(SessionState.ToStr(xlsRow(ManifestDataHolder.GetString2(437307))))) & ManifestDataHolder.GetString2(12688)).Length))
                    If dtTxdCtyList_xls.Select(ManifestDataHolder.GetString2(437349) & CStr(TextConverter.Normalize(SessionState.ToStr(xlsRow(ManifestDataHolder.GetString2(437307))))) & ManifestDataHolder.GetString2(12688)).Length = 0 Then
                        newRow(ManifestDataHolder.GetString2(437370)) = CStr(xlsRow(ManifestDataHolder.GetString2(437307)).ToString)
                    Else
                        newRow(ManifestDataHolder.GetString2(437370)) = xlsRow(ManifestDataHolder.GetString2(437307)).ToString & grpCount.ToString
                    End If
                    If CStr(SessionState.Clean(xlsRow(ManifestDataHolder.GetString2(79502)))) <> "" Then
                        If Trim(xlsRow(ManifestDataHolder.GetString2(79502)).ToString) = ManifestDataHolder.GetString2(12908) Then
                            amountType = ManifestDataHolder.GetString2(108174)
                        Else
                            amountType = ManifestDataHolder.GetString2(108167)
                        End If
                    Else
                        amountType = ""
                    End If
                    newRow(ManifestDataHolder.GetString2(79502)) = CStr(amountType)
                    dtTxdCtyList_xls.Rows.Add(newRow)
                    ' Child rows are found in the raw sheet by the filter under key 437385 on the
                    ' group name.
                    Dim childRows As DataRow() = dtImportApp.Select(ManifestDataHolder.GetString2(437385) & SessionState.ToStr(CStr(xlsRow(ManifestDataHolder.GetString2(437307)).ToString)) & ManifestDataHolder.GetString2(12688))
                    For Each child As DataRow In childRows
                        amountType = ""
                        ' When the two compared columns hold the same value, the child's children
                        ' are staged directly without staging the child itself.
                        If child(ManifestDataHolder.GetString2(437408)) = child(ManifestDataHolder.GetString2(437431)) Then
                            AddChildLedgers(CStr(child(ManifestDataHolder.GetString2(437408)).ToString))
                        ElseIf ALL_xbrl_ccodes(child(ManifestDataHolder.GetString2(437326))) Is Nothing Then
                            ALL_xbrl_ccodes.Add(child(ManifestDataHolder.GetString2(437326)), EnumLookup.GetInt(313828))
                            newRow = dtTxdCtyList_xls.NewRow
                            newRow(ManifestDataHolder.GetString2(96981)) = EnumLookup.GetInt(313832)
                            newRow(ManifestDataHolder.GetString2(218258)) = CStr(child(ManifestDataHolder.GetString2(437326)).ToString)
                            newRow(ManifestDataHolder.GetString2(432428)) = ""
                            newRow(ManifestDataHolder.GetString2(128399)) = CStr(child(ManifestDataHolder.GetString2(437307)).ToString)
                            Dim childCount As Integer = dtTxdCtyList_xls.Select(ManifestDataHolder.GetString2(437349) & CStr(TextConverter.Normalize(SessionState.ToStr(xlsRow(ManifestDataHolder.GetString2(437326))))) & ManifestDataHolder.GetString2(12688)).Length
                            If dtTxdCtyList_xls.Select(ManifestDataHolder.GetString2(437349) & CStr(TextConverter.Normalize(SessionState.ToStr(xlsRow(ManifestDataHolder.GetString2(437326))))) & ManifestDataHolder.GetString2(12688)).Length = 0 Then
                                newRow(ManifestDataHolder.GetString2(437370)) = CStr(xlsRow(ManifestDataHolder.GetString2(437326)).ToString)
                            Else
                                newRow(ManifestDataHolder.GetString2(437370)) = xlsRow(ManifestDataHolder.GetString2(437326)).ToString & childCount.ToString
                            End If
                            newRow(ManifestDataHolder.GetString2(21383)) = EnumLookup.GetInt(313836)
                            newRow(ManifestDataHolder.GetString2(218176)) = CStr(child(ManifestDataHolder.GetString2(218176)).ToString)
                            newRow(ManifestDataHolder.GetString2(390365)) = ManifestDataHolder.GetString2(269780)
                            newRow(ManifestDataHolder.GetString2(135836)) = EnumLookup.GetInt(313840)
                            If child(ManifestDataHolder.GetString2(79502)) = ManifestDataHolder.GetString2(12908) Then
                                amountType = ManifestDataHolder.GetString2(108174)
                            Else
                                amountType = ManifestDataHolder.GetString2(108167)
                            End If
                            newRow(ManifestDataHolder.GetString2(79502)) = CStr(amountType)
                            dtTxdCtyList_xls.Rows.Add(newRow)
                            AddChildLedgers(CStr(child(ManifestDataHolder.GetString2(437326)).ToString))
                        End If
                    Next
                End If
                rowCounter = rowCounter + EnumLookup.GetInt(313852)
            Next
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Recomputes totals upward from parentCode. For each row under parentCode it takes that row's
    ''' parent code, sums the staged amounts under it with the two filters keyed 437551 and 437602,
    ''' stores the net and side on the parent row, and recurses from the parent. amount and side are
    ''' ByRef and end with the last value computed. The recursion stops when no row matches and
    ''' assumes no cycles; errors are shown in a message box.
    ''' </summary>
    Private Sub UpdateParentTotals(ByVal parentCode As String, ByRef amount As Double, ByRef side As String)
        Try
            Dim rootCompare As Integer = String.Compare(CStr(parentCode), ManifestDataHolder.GetString2(437450), EnumLookup.GetInt(313860) <> 0)
            Dim parentRows As DataRow() = dtTxdCtyList_xls.Select(ManifestDataHolder.GetString2(382739) & SessionState.ToStr(parentCode) & ManifestDataHolder.GetString2(12688))
            For Each row As DataRow In parentRows
                Dim nameCompare As Integer = String.Compare(CStr(TextNormalizer.Normalize(row(ManifestDataHolder.GetString2(218258)).ToString)), TextNormalizer.NormalizeKey(ManifestDataHolder.GetString2(437503)), EnumLookup.GetInt(313868) <> 0)
                ' The two Compute calls use the same aggregate with different side filters, so
                ' amount ends up as one side's sum minus the other's. Compute returns DBNull for
                ' no matches, and Val of the cleaned value then gives the numeric result.
                amount = Val(SessionState.Clean(dtTxdCtyList_xls.Compute(ManifestDataHolder.GetString2(437528), ManifestDataHolder.GetString2(360050) & SessionState.ToStr(row(ManifestDataHolder.GetString2(128399))) & ManifestDataHolder.GetString2(437551))))
                amount = amount - Val(SessionState.Clean(dtTxdCtyList_xls.Compute(ManifestDataHolder.GetString2(437528), ManifestDataHolder.GetString2(360050) & SessionState.ToStr(row(ManifestDataHolder.GetString2(128399))) & ManifestDataHolder.GetString2(437602))))
                ' A net below the threshold means the second sum outweighed the first; the side
                ' flips to key 434550 and the stored amount is absolute.
                If amount < EnumLookup.GetConstant(313872) Then
                    side = ManifestDataHolder.GetString2(434550)
                    amount = Math.Abs(amount)
                Else
                    side = ManifestDataHolder.GetString2(434563)
                    amount = Math.Abs(amount)
                End If
                If dtTxdCtyList_xls.Select(ManifestDataHolder.GetString2(382739) & SessionState.ToStr(row(ManifestDataHolder.GetString2(128399))) & ManifestDataHolder.GetString2(12688)).Length > EnumLookup.GetInt(313880) Then
                    dtTxdCtyList_xls.Select(ManifestDataHolder.GetString2(382739) & SessionState.ToStr(row(ManifestDataHolder.GetString2(128399))) & ManifestDataHolder.GetString2(12688))(0)(ManifestDataHolder.GetString2(21383)) = amount
                    dtTxdCtyList_xls.Select(ManifestDataHolder.GetString2(382739) & SessionState.ToStr(row(ManifestDataHolder.GetString2(128399))) & ManifestDataHolder.GetString2(12688))(0)(ManifestDataHolder.GetString2(218176)) = side
                    ' AcceptChanges before recursing means the parent's new amount is already in
                    ' the table when the next level's Compute sums it.
                    dtTxdCtyList_xls.AcceptChanges()
                    UpdateParentTotals(CStr(row(ManifestDataHolder.GetString2(128399))), amount, side)
                End If
            Next
        Catch ex As Exception
            Dim ex5 As DialogResult = MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Rolls child amounts up into their parents, then writes every staged row. Its first part
    ''' iterates over a copy of the staging table, so the amount and side updates made during the
    ''' walk do not change which rows are visited. An error in the rollup is shown but does not stop
    ''' the save. The save part adds a balancing row from two totals and inserts all rows, counting
    ''' the successes.
    ''' </summary>
    Private Sub ImportXLS()
        Try
            Dim amount As Double = EnumLookup.GetConstant(313896)
            Dim side As String = ""
            dtChildAcc = New DataTable
            Dim colParent As DataColumn = dtChildAcc.Columns.Add(ManifestDataHolder.GetString2(38209), Type.GetType(ManifestDataHolder.GetString2(12530)))
            dtChildAcc.CaseSensitive = EnumLookup.GetInt(313904) <> 0
            dtChildAcc.AcceptChanges()
            Dim dtCopy As DataTable = New DataTable
            ' Copy duplicates the schema and rows, so later changes to dtTxdCtyList_xls do not
            ' affect this iteration.
            dtCopy = dtTxdCtyList_xls.Copy
            dtCopy.CaseSensitive = EnumLookup.GetInt(313908) <> 0
            dtTxdCtyList_xls.CaseSensitive = EnumLookup.GetInt(313912) <> 0
            SessionState.StartProgress(EnumLookup.GetInt(313916), dtCopy.Select(ManifestDataHolder.GetString2(432483)).Length)
            For Each row As DataRow In dtCopy.Select(ManifestDataHolder.GetString2(437655))
                SessionState.ToStr(ManifestDataHolder.GetString2(321362), EnumLookup.GetInt(313924), EnumLookup.GetInt(313928))
                Dim hasMarker As Boolean = row(ManifestDataHolder.GetString2(218258)).ToString.Contains(ManifestDataHolder.GetString2(437696))
                ' A code already in dtChildAcc has had its parent recomputed, so it is skipped and
                ' each parent is rolled up once from its first child, which keeps repeated
                ' children from redoing the recursion.
                If dtChildAcc.Select(ManifestDataHolder.GetString2(38316) & SessionState.ToStr(row(ManifestDataHolder.GetString2(128399))) & ManifestDataHolder.GetString2(12688)).Length <= EnumLookup.GetInt(313932) Then
                    Dim parentRow As DataRow = dtChildAcc.Rows.Add(row(ManifestDataHolder.GetString2(128399)))
                    dtChildAcc.AcceptChanges()
                    ' Same two-sided sum as UpdateParentTotals, but with the filters keyed 437747
                    ' and 437842.
                    amount = Val(SessionState.Clean(dtTxdCtyList_xls.Compute(ManifestDataHolder.GetString2(437528), ManifestDataHolder.GetString2(360050) & SessionState.ToStr(row(ManifestDataHolder.GetString2(128399))) & ManifestDataHolder.GetString2(437747))))
                    amount -= Val(SessionState.Clean(dtTxdCtyList_xls.Compute(ManifestDataHolder.GetString2(437528), ManifestDataHolder.GetString2(360050) & SessionState.ToStr(row(ManifestDataHolder.GetString2(128399))) & ManifestDataHolder.GetString2(437842))))
                    If amount < EnumLookup.GetConstant(313944) Then
                        side = ManifestDataHolder.GetString2(434550)
                        amount = Math.Abs(amount)
                    Else
                        side = ManifestDataHolder.GetString2(434563)
                        amount = Math.Abs(amount)
                    End If
                    If dtTxdCtyList_xls.Select(ManifestDataHolder.GetString2(382739) & SessionState.ToStr(row(ManifestDataHolder.GetString2(128399))) & ManifestDataHolder.GetString2(12688)).Length > EnumLookup.GetInt(313952) Then
                        dtTxdCtyList_xls.Select(ManifestDataHolder.GetString2(382739) & SessionState.ToStr(row(ManifestDataHolder.GetString2(128399))) & ManifestDataHolder.GetString2(12688))(0)(ManifestDataHolder.GetString2(21383)) = amount
                        dtTxdCtyList_xls.Select(ManifestDataHolder.GetString2(382739) & SessionState.ToStr(row(ManifestDataHolder.GetString2(128399))) & ManifestDataHolder.GetString2(12688))(0)(ManifestDataHolder.GetString2(218176)) = side
                        dtTxdCtyList_xls.AcceptChanges()
                        ' Continues the rollup to the grandparents and above, so after the loop
                        ' every ancestor of a staged child holds its recomputed net.
                        UpdateParentTotals(CStr(row(ManifestDataHolder.GetString2(128399))), amount, side)
                    End If
                End If
            Next
        Catch ex As Exception
            Dim ex5 As DialogResult = MessageBox.Show(ex.Message)
            SessionState.CloseProcessWindow()
        End Try
        ' Closed again after the Try, so the window is also closed on the normal path.
        SessionState.CloseProcessWindow()
        Try
            Dim rate As Double = EnumLookup.GetConstant(313968)
            If CStr(WebCombo1.SelectedItem) = "INR" Then
                rate = CDbl(AppSettings.Original)
            ElseIf CStr(WebCombo1.SelectedItem) = "USD" Then
                rate = CDbl(AppSettings.Current)
            End If
            Dim cmdim1 As OleDbCommand = New OleDbCommand
            RemObj.InitialiseConn(AppSettings.Connection, AppSettings.ConnectionString & AppSettings.SourcePath, AppPaths2.GetLocPath(), EnumLookup.GetInt(313984))
            ' Here the message appears unless the count exceeds the threshold and the status is
            ' empty, so a successful call that affects too few rows also shows the status text.
            If Not (CInt(RemObj.ExecuteNonQueryNew(AppSettings.Connection, ManifestDataHolder.GetString2(432500) & CStr(rate), AppSettings.ConnectionStatus, Nothing)) > EnumLookup.GetInt(313988) And CStr(AppSettings.ConnectionStatus) = "") Then
                Dim deleteResult As MsgBoxResult = MsgBox(AppSettings.ConnectionStatus, CType(EnumLookup.GetInt(314000), MsgBoxStyle))
            End If
            Dim insertedCount As Integer = EnumLookup.GetInt(314004)
            dtTxdCtyList_xls.AcceptChanges()
            Dim debitTotal, creditTotal As Double
            Try
                debitTotal = EnumLookup.GetConstant(314008)
                creditTotal = EnumLookup.GetConstant(314016)
                dtTxdCtyList_xls.CaseSensitive = EnumLookup.GetInt(314024) <> 0
                ' Two totals over the staging table with the filters keyed 437939 and 437106; the
                ' balancing row takes their difference.
                debitTotal = Val(SessionState.Clean(dtTxdCtyList_xls.Compute(ManifestDataHolder.GetString2(437528), ManifestDataHolder.GetString2(437939))))
                creditTotal = Val(SessionState.Clean(dtTxdCtyList_xls.Compute(ManifestDataHolder.GetString2(437528), ManifestDataHolder.GetString2(438107))))
                If CDbl(debitTotal - creditTotal) > EnumLookup.GetConstant(314028) Then
                    ' A positive excess goes on side key 434563 as is; otherwise the absolute
                    ' difference goes on side key 434550, so this path adds a difference row even
                    ' when the totals are equal. The text under key 435068 fills both the serial
                    ' and name columns.
                    Dim diffRow As DataRow = dtTxdCtyList_xls.Rows.Add(ManifestDataHolder.GetString2(435068), ManifestDataHolder.GetString2(435068), "", "", CDbl(debitTotal - creditTotal), ManifestDataHolder.GetString2(434563), ManifestDataHolder.GetString2(108174), ManifestDataHolder.GetString2(267164), rate)
                Else
                    Dim diffRow As DataRow = dtTxdCtyList_xls.Rows.Add(ManifestDataHolder.GetString2(435068), ManifestDataHolder.GetString2(435068), "", "", Math.Abs(creditTotal - debitTotal), ManifestDataHolder.GetString2(434550), ManifestDataHolder.GetString2(108174), ManifestDataHolder.GetString2(267164), rate)
                End If
            Catch ex As Exception
            End Try
            ' The progress maximum uses filter 432483, while the insert loop below takes every
            ' row.
            SessionState.StartProgress(EnumLookup.GetInt(314116), dtTxdCtyList_xls.Select(ManifestDataHolder.GetString2(432483), ManifestDataHolder.GetString2(247760)).Length)
            ' Eleven parameters are created once and refilled per row; as in SaveTrialData, the
            ' command carries no connection and only serves SerializeParameters.
            Dim parmElementName1 As OleDbParameter = cmdim1.Parameters.Add(ManifestDataHolder.GetString2(329971), CType(EnumLookup.GetInt(314120), OleDbType), EnumLookup.GetInt(314124))
            Dim parmlabel As OleDbParameter = cmdim1.Parameters.Add(ManifestDataHolder.GetString2(432644), CType(EnumLookup.GetInt(314128), OleDbType), EnumLookup.GetInt(314132))
            Dim parmUniqueCode1 As OleDbParameter = cmdim1.Parameters.Add(ManifestDataHolder.GetString2(267096), CType(EnumLookup.GetInt(314136), OleDbType), EnumLookup.GetInt(314140))
            Dim parmDate As OleDbParameter = cmdim1.Parameters.Add(ManifestDataHolder.GetString2(390544), CType(EnumLookup.GetInt(314144), OleDbType), EnumLookup.GetInt(314148))
            Dim parmDes As OleDbParameter = cmdim1.Parameters.Add(ManifestDataHolder.GetString2(131109), CType(EnumLookup.GetInt(314152), OleDbType), EnumLookup.GetInt(314156))
            Dim parmForm As OleDbParameter = cmdim1.Parameters.Add(ManifestDataHolder.GetString2(390519), CType(EnumLookup.GetInt(314160), OleDbType), EnumLookup.GetInt(314164))
            Dim parmhtm As OleDbParameter = cmdim1.Parameters.Add(ManifestDataHolder.GetString2(131124), CType(EnumLookup.GetInt(314168), OleDbType), EnumLookup.GetInt(314172))
            Dim parimg As OleDbParameter = cmdim1.Parameters.Add(ManifestDataHolder.GetString2(390569), CType(EnumLookup.GetInt(314176), OleDbType), EnumLookup.GetInt(314180))
            Dim parmheader1 As OleDbParameter = cmdim1.Parameters.Add(ManifestDataHolder.GetString2(438267), CType(EnumLookup.GetInt(314184), OleDbType), EnumLookup.GetInt(314188))
            Dim parmElementID1 As OleDbParameter = cmdim1.Parameters.Add(ManifestDataHolder.GetString2(438284), CType(EnumLookup.GetInt(314192), OleDbType), EnumLookup.GetInt(314196))
            Dim parmPeriod As OleDbParameter = cmdim1.Parameters.Add(ManifestDataHolder.GetString2(432671), CType(EnumLookup.GetInt(314200), OleDbType), EnumLookup.GetInt(314204))
            For Each dimentionalrow As DataRow In dtTxdCtyList_xls.Select("")
                SessionState.ToStr(CStr(ManifestDataHolder.GetString2(438301) & dimentionalrow(ManifestDataHolder.GetString2(218258))), EnumLookup.GetInt(314212), EnumLookup.GetInt(314216))
                ' The first parameter takes the serial column when its cleaned text is non-empty,
                ' and falls back to the element name otherwise; IIf evaluates both branches before
                ' choosing.
                cmdim1.Parameters(ManifestDataHolder.GetString2(329971)).Value = IIf(CStr(SessionState.Clean(dimentionalrow(ManifestDataHolder.GetString2(26016)))) <> "", dimentionalrow(ManifestDataHolder.GetString2(26016)), CStr(dimentionalrow(ManifestDataHolder.GetString2(218258)).ToString))
                cmdim1.Parameters(ManifestDataHolder.GetString2(432644)).Value = ""
                cmdim1.Parameters(ManifestDataHolder.GetString2(267096)).Value = CStr(dimentionalrow(ManifestDataHolder.GetString2(336670)).ToString)
                cmdim1.Parameters(ManifestDataHolder.GetString2(390544)).Value = CStr(dimentionalrow(ManifestDataHolder.GetString2(218176)).ToString)
                cmdim1.Parameters(ManifestDataHolder.GetString2(131109)).Value = dimentionalrow(ManifestDataHolder.GetString2(21383))
                cmdim1.Parameters(ManifestDataHolder.GetString2(390519)).Value = CStr(dimentionalrow(ManifestDataHolder.GetString2(390365)).ToString)
                ' Every row is written with the rate chosen here, not the rate stored in the row.
                cmdim1.Parameters(ManifestDataHolder.GetString2(131124)).Value = rate
                cmdim1.Parameters(ManifestDataHolder.GetString2(390569)).Value = CStr(dimentionalrow(ManifestDataHolder.GetString2(79502)).ToString)
                cmdim1.Parameters(ManifestDataHolder.GetString2(438267)).Value = CStr(dimentionalrow(ManifestDataHolder.GetString2(432453)).ToString)
                cmdim1.Parameters(ManifestDataHolder.GetString2(438284)).Value = CStr(dimentionalrow(ManifestDataHolder.GetString2(218258)).ToString)
                cmdim1.Parameters(ManifestDataHolder.GetString2(432671)).Value = WebCombo2.SelectedItem
                cmdim1.CommandText = ManifestDataHolder.GetString2(438328)
                ' Only a count above the threshold with an empty status counts as inserted; any
                ' other result shows the status, and the loop continues with the next row.
                If CInt(RemObj.ExecuteNonQueryNew(AppSettings.Connection, cmdim1.CommandText, AppSettings.ConnectionStatus, SessionState.SerializeParameters(cmdim1))) > EnumLookup.GetInt(314228) And CStr(AppSettings.ConnectionStatus) = "" Then
                    insertedCount = insertedCount + EnumLookup.GetInt(314240)
                Else
                    Dim insertResult As MsgBoxResult = MsgBox(AppSettings.ConnectionStatus, CType(EnumLookup.GetInt(314244), MsgBoxStyle))
                End If
            Next
            SessionState.CloseProcessWindow()
        Catch ex As Exception
            SessionState.CloseProcessWindow()
        End Try
    End Sub

    ''' <summary>
    ''' Stages every row of the sheet whose parent column matches parentName, then recurses into
    ''' each child whose parent code differs from its own name; a child that names itself as parent
    ''' is not expanded again. The hashtable check runs before staging, and a child already recorded
    ''' is skipped before its own children are expanded. A failure while building one row is
    ''' ignored, and the recursion for that child still runs.
    ''' </summary>
    Private Sub AddChildLedgers(ByVal parentName As String)
        Try
            dtImportApp.CaseSensitive = EnumLookup.GetInt(314252) <> 0
            Dim amountType As String = ""
            Dim parentKey As String = parentName
            ' Case sensitivity is set again on each call, because the parent filter below depends
            ' on it.
            Dim childRows As DataRow() = dtImportApp.Select(ManifestDataHolder.GetString2(438840) & SessionState.ToStr(CStr(parentKey)) & ManifestDataHolder.GetString2(12688))
            For Each child As DataRow In childRows
                Try
                    ' The element name is the hashtable key; a name seen earlier in this load, as
                    ' a group or as a ledger, is not staged again.
                    If ALL_xbrl_ccodes(child(ManifestDataHolder.GetString2(218258))) Is Nothing Then
                        ALL_xbrl_ccodes.Add(child(ManifestDataHolder.GetString2(218258)), EnumLookup.GetInt(314260))
                    Else
                        Continue For
                    End If
                    Dim newRow As DataRow = dtTxdCtyList_xls.NewRow
                    newRow(ManifestDataHolder.GetString2(96981)) = EnumLookup.GetInt(314264)
                    newRow(ManifestDataHolder.GetString2(218258)) = CStr(child(ManifestDataHolder.GetString2(218258)).ToString)
                    newRow(ManifestDataHolder.GetString2(432428)) = ""
                    newRow(ManifestDataHolder.GetString2(128399)) = CStr(child(ManifestDataHolder.GetString2(437326)).ToString)
                    ' Same unique-name rule as in loadXls: repeated names get the count of earlier
                    ' matches appended.
                    Dim dupCount As Integer = CInt(CDbl(dtTxdCtyList_xls.Select(ManifestDataHolder.GetString2(437349) & CStr(TextConverter.Normalize(SessionState.ToStr(child(ManifestDataHolder.GetString2(218258))))) & ManifestDataHolder.GetString2(12688)).Length))
                    If dtTxdCtyList_xls.Select(ManifestDataHolder.GetString2(437349) & CStr(TextConverter.Normalize(SessionState.ToStr(child(ManifestDataHolder.GetString2(218258))))) & ManifestDataHolder.GetString2(12688)).Length = 0 Then
                        newRow(ManifestDataHolder.GetString2(437370)) = CStr(child(ManifestDataHolder.GetString2(218258)).ToString)
                    Else
                        newRow(ManifestDataHolder.GetString2(437370)) = child(ManifestDataHolder.GetString2(218258)).ToString & dupCount.ToString
                    End If
                    newRow(ManifestDataHolder.GetString2(21383)) = child(ManifestDataHolder.GetString2(21383))
                    newRow(ManifestDataHolder.GetString2(218176)) = CStr(child(ManifestDataHolder.GetString2(218176)).ToString)
                    newRow(ManifestDataHolder.GetString2(390365)) = CStr(child(ManifestDataHolder.GetString2(390365)).ToString)
                    newRow(ManifestDataHolder.GetString2(135836)) = EnumLookup.GetInt(314268)
                    ' A type cell equal to key 12908 gives key 108174, and anything else,
                    ' including an empty cell, gives key 108167.
                    If child(ManifestDataHolder.GetString2(79502)) = ManifestDataHolder.GetString2(12908) Then
                        amountType = ManifestDataHolder.GetString2(108174)
                    Else
                        amountType = ManifestDataHolder.GetString2(108167)
                    End If
                    newRow(ManifestDataHolder.GetString2(79502)) = CStr(amountType)
                    dtTxdCtyList_xls.Rows.Add(newRow)
                Catch ex As Exception
                End Try
                ' Comparing trimmed texts lets a row whose parent equals its own name end the
                ' descent, rather than re-entering this method with the same key.
                If Trim(child(ManifestDataHolder.GetString2(437326)).ToString) <> CStr(Trim(child(ManifestDataHolder.GetString2(218258)).ToString)) Then
                    AddChildLedgers(CStr(child(ManifestDataHolder.GetString2(218258)).ToString))
                End If
            Next
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Stages a placeholder row for each sheet group under parentName, with empty side, kind and
    ''' type, then stages that group's ledgers through AddChildLedgers. parentName goes into the
    ''' filter text as given.
    ''' </summary>
    Private Sub AddSubGroups(ByVal parentName As String)
        Dim groupRows As DataRow() = dtImportApp.Select(ManifestDataHolder.GetString2(438867) & parentName & ManifestDataHolder.GetString2(12688))
        For Each grp As DataRow In groupRows
            Dim newRow As DataRow = dtTxdCtyList_xls.NewRow
            newRow(ManifestDataHolder.GetString2(96981)) = EnumLookup.GetInt(314288)
            newRow(ManifestDataHolder.GetString2(218258)) = grp(ManifestDataHolder.GetString2(438894))
            newRow(ManifestDataHolder.GetString2(432428)) = ""
            newRow(ManifestDataHolder.GetString2(128399)) = grp(ManifestDataHolder.GetString2(437326))
            newRow(ManifestDataHolder.GetString2(21383)) = EnumLookup.GetInt(314292)
            newRow(ManifestDataHolder.GetString2(218176)) = ""
            newRow(ManifestDataHolder.GetString2(390365)) = ""
            newRow(ManifestDataHolder.GetString2(135836)) = EnumLookup.GetInt(314296)
            newRow(ManifestDataHolder.GetString2(79502)) = ""
            dtTxdCtyList_xls.Rows.Add(newRow)
            ' The group name column keyed 438894 is the parent key AddChildLedgers searches for.
            AddChildLedgers(CStr(grp(ManifestDataHolder.GetString2(438894))))
        Next
    End Sub

    ''' <summary>
    ''' Handles all three radio buttons. Only the Excel choice shows the workbook controls; the ODBC
    ''' branch and the remaining case hide the same set of controls, including the master and trial
    ''' path boxes.
    ''' </summary>
    Private Sub rbtn_CheckedChanged(ByVal e As Object, ByVal f As System.EventArgs) Handles rbtn_xls.CheckedChanged, RadBtn_XML.CheckedChanged, RadBtn_Tally.CheckedChanged
        If (rbtn_xls.Checked) = True Then
            txt_xls.Visible = True
            Button1.Visible = True
            btn_xls.Visible = True
            Label4.Visible = True

            txt_MasterPath.Visible = False

            Label1.Visible = False
            btn_BrowseMaster.Visible = False
            txt_TrialPath.Visible = False
            btn_BrowseTrial.Visible = False
            Label2.Visible = False
            lbl_mgs2.Visible = False

            lbl_Msg.Visible = False
            lbl_Msg2.Visible = False

            CheckBox1.Visible = False
        ElseIf (RadBtn_Tally.Checked) = True Then
            txt_xls.Visible = False
            Button1.Visible = False
            btn_xls.Visible = False
            Label4.Visible = False
            txt_MasterPath.Visible = False
            btn_BrowseMaster.Visible = False
            Label1.Visible = False
            txt_TrialPath.Visible = False
            btn_BrowseTrial.Visible = False
            Label2.Visible = False
            lbl_mgs2.Visible = False
            lbl_Msg.Visible = False
            lbl_Msg2.Visible = False
            CheckBox1.Visible = False
        Else
            txt_xls.Visible = False
            Button1.Visible = False
            btn_xls.Visible = False
            Label4.Visible = False
            txt_MasterPath.Visible = False
            Label1.Visible = False
            btn_BrowseMaster.Visible = False
            txt_TrialPath.Visible = False
            btn_BrowseTrial.Visible = False
            Label2.Visible = False
            lbl_mgs2.Visible = False
            lbl_Msg.Visible = False
            lbl_Msg2.Visible = False
            CheckBox1.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Copies the template file from the local path to a location the user picks, with overwrite
    ''' decided by an EnumLookup constant, and then opens it with the shell's default program. A
    ''' failure to open is ignored, but a copy failure throws out of the handler. If the template is
    ''' missing, only a message is shown.
    ''' </summary>
    Private Sub Button1_Click(ByVal e As System.Object, ByVal f As System.EventArgs) Handles Button1.Click
        If File.Exists(AppPaths2.GetLocPath() & ManifestDataHolder.GetString2(438917)) Then
            Dim SFD_Map As SaveFileDialog = New SaveFileDialog
            SFD_Map.Filter = ManifestDataHolder.GetString2(438950)
            SFD_Map.Title = ManifestDataHolder.GetString2(438991)
            SFD_Map.FileName = ManifestDataHolder.GetString2(439038)
            If SFD_Map.ShowDialog() = Windows.Forms.DialogResult.OK Then
                File.Copy(AppPaths2.GetLocPath() & ManifestDataHolder.GetString2(438917), SFD_Map.FileName, EnumLookup.GetInt(314476) <> 0)
                Try
                    Dim openedFile As Process = Process.Start(SFD_Map.FileName)
                Catch ex As Exception
                End Try
            End If
        Else
            Dim notFound As DialogResult = MessageBox.Show(ManifestDataHolder.GetString2(439069))
        End If
    End Sub

    ''' <summary>
    ''' Nothing happens on period change; the selected period is read only when rows are saved.
    ''' </summary>
    Private Sub WebCombo2_SelectedIndexChanged(ByVal e As Object, ByVal f As System.EventArgs) Handles WebCombo2.SelectedIndexChanged
    End Sub
End Class
