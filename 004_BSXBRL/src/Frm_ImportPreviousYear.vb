' Copies current-year figures from the draft DataSet into the database tables used for the
' previous-year import. It covers financial statements, notes, static tables, and tables with
' their dimension values, either part by part or all at once. The caller passes an import-options
' table to Sendoption, which attaches it to the shared draft data held in CurrentDataSet; its
' NEW_Usecode column later keeps matching static and table rows out of the inserts. Pressing
' Import runs checkorvalidation first, which checks the company and four AppSettings flags that
' mark parts as already imported. The insert loops then run in btn_import_Click for single parts
' or in Handel_imports_All_Sheet for all data, sending each row through the RemoteServer object.
' Each path ends by reloading the current-year instance through ReloadCurrentYearTables.
Imports App
Imports RemoteClass
Imports System.Data.OleDb

''' <summary>
''' Sendoption must be called before Import is pressed, because CurrentDataSet stays Nothing until
''' then and every lookup on it would throw inside the Try blocks, which report the error instead of
''' importing.
''' </summary>
Public Class Frm_ImportPreviousYear

    ''' <summary>
    ''' Remote data access object; btn_import_Click opens its connection with InitialiseConn before
    ''' any statement is sent, and both import paths send their UPDATE and INSERT statements through
    ''' it.
    ''' </summary>
    Private remObj As New RemoteServer()
    ''' <summary>
    ''' After Sendoption this refers to AppSettings.DraftData itself, not a copy, so the
    ''' ImportOptions table swapped in there is also seen by every other user of that DataSet.
    ''' </summary>
    Private CurrentDataSet As DataSet

    ''' <summary>
    ''' KeyPreview is switched on so the form's KeyDown handler sees Escape before the focused
    ''' control does, which lets Frm_ImportPreviousYear_KeyDown close the dialog from anywhere on
    ''' it.
    ''' </summary>
    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.KeyPreview = True

    End Sub

    ''' <summary>
    ''' Runs once the window handle exists; optimized double buffering is turned on to reduce
    ''' flicker on redraw, and then Win7ScreenRatio is applied to the form.
    ''' </summary>
    Protected Overrides Sub OnHandleCreated(e As EventArgs)
        MyBase.OnHandleCreated(e)
        Me.SetStyle(ControlStyles.OptimizedDoubleBuffer, True)
        Win7ScreenRatio(Me)
    End Sub

    Private Sub btn_Exit_Click(sender As Object, e As EventArgs) Handles btn_Exit.Click
        Me.Close()
    End Sub

    Private Sub Frm_ImportPreviousYear_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' The caption shows the previous year, then the current year: with AppSettings.Current =
        ' "2024" it reads "Import options: 2023-2024". Current must hold a whole number here,
        ' since CInt of any other text throws and this handler has no Try block.
        Dim winyear As Integer = CInt(AppSettings.Current) - 1
        Dim wintxt As String = winyear.ToString() & "-" & AppSettings.Current
        GroupBox1.Text = "Import options: " & wintxt
    End Sub

    ''' <summary>
    ''' Receives the import-options table from the caller. The table is copied because a DataTable
    ''' can belong to only one DataSet at a time, so adding the caller's own instance fails if it
    ''' already sits in another DataSet. The copy also keeps later changes out of the caller's
    ''' table. The table must be named ImportOptions, since all later lookups use that name.
    ''' </summary>
    Public Sub Sendoption(dtt As DataTable)
        Try
            CurrentDataSet = New DataSet
            Dim Dtoptions As DataTable = dtt.Copy()
            ' From here CurrentDataSet is the shared draft data, so the swap below changes
            ' AppSettings.DraftData directly.
            CurrentDataSet = AppSettings.DraftData

            ' An ImportOptions table left from an earlier call is removed first, because
            ' Tables.Add throws when a table of the same name is already in the collection;
            ' calling Sendoption twice therefore keeps only the latest options.
            If CurrentDataSet.Tables.Contains("ImportOptions") Then
                CurrentDataSet.Tables.Remove("ImportOptions")
                CurrentDataSet.AcceptChanges()
            End If

            CurrentDataSet.Tables.Add(Dtoptions)
            ' The current-year instance is reloaded right after the options are attached; a
            ' failure there is reported by ReloadCurrentYearTables itself and does not reach this
            ' Catch.
            ReloadCurrentYearTables()

        Catch ex As Exception
            ' Errors from copying or attaching the table are shown, not rethrown, so the caller
            ' gets no signal that the options were not stored.
            SessionState.ShowError("Error while reading the import options: " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Returns True only when no check rejects the selection; each failed check shows one warning
    ''' and returns at once, so at most one message appears per click. The flags AllowDelete,
    ''' AllowInsert, ShowRowNumbers and ShowGroupHeaders are read here as markers that the financial
    ''' statements, notes, static tables and tables, in that order, have already been imported.
    ''' </summary>
    Private Function checkorvalidation() As Boolean
        Try
            ' When StatusMessage is empty the current-year instance is reloaded first; the
            ' comparison below then uses whatever StatusMessage holds afterwards.
            If AppSettings.StatusMessage = "" Then
                ReloadCurrentYearTables()
            End If

            ' StatusMessage must equal the first column of the first CompanyInfo row. A missing
            ' CompanyInfo table, an empty table or a DBNull in that cell raises an exception,
            ' which the Catch turns into an error message and a False result.
            If AppSettings.StatusMessage <> CStr(CurrentDataSet.Tables("CompanyInfo").Rows(0)(0)) Then
                Dim Result_Check As DialogResult = MessageBox.Show("The previous year data cannot be imported for this company.", "Import Previous Year", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Return False
            End If

            ' The all-data option excludes the part options: checking All together with, for
            ' example, only Notes is rejected here.
            If chk_all.Checked Then
                If chk_financial.Checked OrElse chk_notes.Checked OrElse chk_Statictables.Checked OrElse chk_tables.Checked Then
                    Dim Result_All As DialogResult = MessageBox.Show("Please select either all data or single parts, not both.", "Import Previous Year", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Return False
                End If
            End If

            If chk_all.Checked Then
                If chk_financial.Checked Then
                    If chk_notes.Checked Then
                        If chk_Statictables.Checked Then
                            If chk_tables.Checked Then
                                Dim Result_Every As DialogResult = MessageBox.Show("All parts are selected. Please select the option for all data only.", "Import Previous Year", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                                Return False
                            End If
                        End If
                    End If
                End If
            End If

            ' A part whose flag is already set cannot be chosen again; for example, Notes checked
            ' while AllowInsert is True stops here before any insert.
            If chk_financial.Checked AndAlso AppSettings.AllowDelete Then
                Dim Result_Financial As DialogResult = MessageBox.Show("The financial statements have already been imported.", "Import Previous Year", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Return False
            End If

            If chk_notes.Checked AndAlso AppSettings.AllowInsert Then
                Dim Result_Notes As DialogResult = MessageBox.Show("The notes have already been imported.", "Import Previous Year", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Return False
            End If

            If chk_Statictables.Checked AndAlso AppSettings.ShowRowNumbers Then
                Dim Result_Static As DialogResult = MessageBox.Show("The static tables have already been imported.", "Import Previous Year", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Return False
            End If

            If chk_tables.Checked AndAlso AppSettings.ShowGroupHeaders Then
                Dim Result_Tables As DialogResult = MessageBox.Show("The tables have already been imported.", "Import Previous Year", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Return False
            End If

            ' This all-four test comes before the any-of-four test below so that a fully imported
            ' company gets the more specific message. With only AllowDelete set, this test fails
            ' and the next one rejects the all-data choice.
            If chk_all.Checked AndAlso AppSettings.AllowDelete AndAlso AppSettings.AllowInsert AndAlso AppSettings.ShowRowNumbers AndAlso AppSettings.ShowGroupHeaders Then
                Dim Result_Imported As DialogResult = MessageBox.Show("All data has already been imported.", "Import Previous Year", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Return False
            End If

            If chk_all.Checked Then
                If AppSettings.AllowDelete OrElse AppSettings.AllowInsert OrElse AppSettings.ShowRowNumbers OrElse AppSettings.ShowGroupHeaders Then
                    Dim Result_Partly As DialogResult = MessageBox.Show("Some data has already been imported. Please select the remaining parts one by one.", "Import Previous Year", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Return False
                End If
            End If

        Catch ex As Exception
            SessionState.ShowError("Error while checking the import options: " & ex.Message)
            Return False
        End Try
        ' Reaching here means no check rejected the selection, which includes the case where no
        ' box is checked at all; the import then inserts nothing.
        Return True
    End Function

    ''' <summary>
    ''' Runs the checks, then imports each checked part in a fixed order: financial statements,
    ''' notes, static tables, tables with dimension values, and last the all-data path. Every part
    ''' also requires its already-imported flag to be False, repeating the test in
    ''' checkorvalidation. The button is disabled during the work and re-enabled after the Try
    ''' block, whether the import succeeded or failed.
    ''' </summary>
    Private Sub btn_import_Click(sender As Object, e As EventArgs) Handles btn_import.Click
        Try
            If checkorvalidation() = False Then
                Exit Sub
            End If

            ' Disabling keeps a second click from starting another import while this one runs; the
            ' last line of the method turns it back on.
            btn_import.Enabled = False

            ' Each insert overwrites this value rather than adding to it. After the loops it
            ' therefore holds only the result of the last insert that ran, and the success test at
            ' the end depends on that one result.
            Dim lngRecords As Integer = 0
            ' This command is never executed itself. It serves as a parameter holder whose
            ' collection is converted by SessionState.ParametersToStringArray and sent, with the
            ' SQL text, to the remote object.
            Dim cmdOleDbCommand As OleDbCommand = New OleDbCommand()
            Dim Yes_no_id As Boolean = False

            ' The connection string is AppSettings.ConnectionString with AppSettings.SourcePath
            ' appended. It is opened here before any statement in this method or in
            ' Handel_imports_All_Sheet is sent.
            remObj.InitialiseConn(AppSettings.Connection, AppSettings.ConnectionString & AppSettings.SourcePath, AppPaths2.EditionNumber(), 0)
            If chk_financial.Checked AndAlso Not AppSettings.AllowDelete Then
                ' Before the financial rows go in, Imported is set to 0 on every Instance_Status
                ' row, since the UPDATE has no WHERE clause, and the refresh interval is zeroed.
                Dim tst As Integer = CInt(remObj.ExecuteNonQueryNew(AppSettings.Connection, "UPDATE Instance_Status SET Imported = 0", AppSettings.ConnectionStatus, Nothing))
                AppSettings.RefreshInterval = 0
                ' Only BaseLineP01 rows with a non-empty DOCUMENT_OWNER_KEY are taken for the
                ' financial statements.
                Dim DtcurrentFormshow() As DataRow = CurrentDataSet.Tables("BaseLineP01").Select("DOCUMENT_OWNER_KEY<>''")
                ' Parameters are added in the same order as the columns of the Financial_Values
                ' INSERT, because OLE DB fills ? markers by position, not by name. Keep both lists
                ' aligned when changing either; the names only serve to look parameters up inside
                ' the loop.
                Dim Fininsid_PreviousY As OleDbParameter = cmdOleDbCommand.Parameters.AddWithValue("@Fininsid_PreviousY", "")
                Dim instanceid As OleDbParameter = cmdOleDbCommand.Parameters.AddWithValue("@instanceid", "")
                Dim Tablelocation_MAin As OleDbParameter = cmdOleDbCommand.Parameters.AddWithValue("@Tablelocation_MAin", "")
                Dim Dim_Base As OleDbParameter = cmdOleDbCommand.Parameters.AddWithValue("@Dim_Base", "")
                Dim refnum As OleDbParameter = cmdOleDbCommand.Parameters.AddWithValue("@refnum", "")
                Dim Concept_Id As OleDbParameter = cmdOleDbCommand.Parameters.AddWithValue("@Concept_Id", "")
                Dim Sheet_ As OleDbParameter = cmdOleDbCommand.Parameters.AddWithValue("@Sheet_", "")
                ' The numeric parameters are 8-byte doubles, so the row values are converted with
                ' CDbl; a DBNull or non-numeric cell throws and ends the import in the Catch at
                ' the bottom of the method.
                Dim value As OleDbParameter = cmdOleDbCommand.Parameters.Add("@value", OleDbType.Double, 8)
                Dim Index_row As OleDbParameter = cmdOleDbCommand.Parameters.Add("@Index_row", OleDbType.Double, 8)
                Dim Row_key As OleDbParameter = cmdOleDbCommand.Parameters.AddWithValue("@Row_key", "")
                SessionState.ShowProgress(0, DtcurrentFormshow.Length)
                For Each financialRow As DataRow In DtcurrentFormshow
                    ' Rows whose CurrentYear_Layer contains StartPreviousReport in any letter case
                    ' are skipped. A layer named "Sheet_STARTPREVIOUSREPORT_2" lowers to text
                    ' containing "startpreviousreport" and gets no insert.
                    If Not LCase(CStr(financialRow("CurrentYear_Layer"))).Contains("StartPreviousReport".ToLower()) Then
                        SessionState.ToStr("Importing the financial statements...", 0, 0)
                        cmdOleDbCommand.Parameters("@Fininsid_PreviousY").Value = CStr(financialRow("Scal_PY"))
                        cmdOleDbCommand.Parameters("@instanceid").Value = CStr(financialRow("DOCUMENT_OWNER_KEY"))
                        cmdOleDbCommand.Parameters("@Tablelocation_MAin").Value = CStr(financialRow("CurrentYear_Layer"))
                        cmdOleDbCommand.Parameters("@Dim_Base").Value = ""
                        cmdOleDbCommand.Parameters("@refnum").Value = CStr(financialRow("Usecode"))
                        cmdOleDbCommand.Parameters("@Concept_Id").Value = ""
                        cmdOleDbCommand.Parameters("@Sheet_").Value = financialRow("CurrentYear_sheetName")
                        cmdOleDbCommand.Parameters("@value").Value = CDbl(financialRow("CurrentYear_value"))
                        cmdOleDbCommand.Parameters("@Index_row").Value = CDbl(financialRow("Order_Row_Converted"))
                        cmdOleDbCommand.Parameters("@Row_key").Value = CStr(financialRow("CurrentYear_Converted_RowNumber"))
                        cmdOleDbCommand.CommandText = "INSERT INTO Financial_Values (Fininsid_PreviousY, instanceid, Tablelocation_MAin, Dim_Base, refnum, Concept_Id, Sheet_, [value], Index_row, Row_key) VALUES (?, ?, ?, ?, ?, ?, ?, ?, ?, ?)"
                        lngRecords = CInt(remObj.ExecuteNonQuery2017(AppSettings.Connection, cmdOleDbCommand.CommandText, AppSettings.ConnectionStatus, SessionState.ParametersToStringArray(cmdOleDbCommand)))
                    End If
                Next
                SessionState.EndProgress()
                ' Clearing the parameters lets the next part build its own list under the same
                ' names; without it, the notes insert would carry the financial parameters as
                ' well.
                cmdOleDbCommand.Parameters.Clear()
            End If

            If chk_notes.Checked AndAlso Not AppSettings.AllowInsert Then
                ' CurrentYear is compared with AppSettings.Current, inserted without quotes, so
                ' the filter is a numeric comparison; with Current = "2024" it reads
                ' CurrentYear=2024.
                Dim Dtcurrentnote() As DataRow = CurrentDataSet.Tables("DisclosuresP01").Select("CurrentYear=" & AppSettings.Current)
                ' Six parameters follow, in the column order of the Notes_Values INSERT. The
                ' contextRef value comes from CurrentYear_CONTEXT and the value from
                ' CurrentYear_contentNotes.
                Dim instanceid1 As OleDbParameter = cmdOleDbCommand.Parameters.AddWithValue("@instanceid", "")
                Dim Notes_location As OleDbParameter = cmdOleDbCommand.Parameters.AddWithValue("@Tablelocation_MAin", "")
                Dim Dim_Base1 As OleDbParameter = cmdOleDbCommand.Parameters.AddWithValue("@Dim_Base", "")
                Dim notes_id As OleDbParameter = cmdOleDbCommand.Parameters.AddWithValue("@Concept_Id", "")
                Dim contextRef As OleDbParameter = cmdOleDbCommand.Parameters.AddWithValue("@contextRef", "")
                Dim value1 As OleDbParameter = cmdOleDbCommand.Parameters.Add("@value", OleDbType.Double, 8)
                SessionState.ShowProgress(0, Dtcurrentnote.Length)
                For Each noteRow As DataRow In Dtcurrentnote
                    SessionState.ToStr("Importing the notes...", 0, 0)
                    cmdOleDbCommand.Parameters("@instanceid").Value = CStr(noteRow("DOCUMENT_OWNER_KEY"))
                    cmdOleDbCommand.Parameters("@Tablelocation_MAin").Value = CStr(noteRow("CurrentYear_Layer"))
                    ' Dim_Base passes through SessionState.Clean before it is stored.
                    cmdOleDbCommand.Parameters("@Dim_Base").Value = SessionState.Clean(CStr(noteRow("Dim_Base")))
                    cmdOleDbCommand.Parameters("@Concept_Id").Value = CStr(noteRow("Concept_Id"))
                    cmdOleDbCommand.Parameters("@contextRef").Value = CStr(noteRow("CurrentYear_CONTEXT"))
                    cmdOleDbCommand.Parameters("@Value").Value = CDbl(noteRow("CurrentYear_contentNotes"))
                    Dim sqlNotes As String = "INSERT INTO Notes_Values (instanceid, Tablelocation_MAin, Dim_Base, Concept_Id, contextRef, [value]) VALUES (?, ?, ?, ?, ?, ?)"
                    lngRecords = CInt(remObj.ExecuteNonQuery2017(AppSettings.Connection, sqlNotes, AppSettings.ConnectionStatus, SessionState.ParametersToStringArray(cmdOleDbCommand)))
                Next
                SessionState.EndProgress()
                cmdOleDbCommand.Parameters.Clear()
            End If

            If chk_Statictables.Checked AndAlso Not AppSettings.ShowRowNumbers Then
                Yes_no_id = False
                ' Static rows come from BaseLineP01 with current_Datasheet_Id 'Static', sorted
                ' ascending on CurrentYear_Order_Row_Converted, so they are inserted in that row
                ' order.
                Dim DtcurrentFormshow() As DataRow = CurrentDataSet.Tables("BaseLineP01").Select("current_Datasheet_Id='Static'", "CurrentYear_Order_Row_Converted Asc")
                Dim Fininsid_PreviousY As OleDbParameter = cmdOleDbCommand.Parameters.AddWithValue("@Fininsid_PreviousY", "")
                Dim instanceid1 As OleDbParameter = cmdOleDbCommand.Parameters.AddWithValue("@instanceid", "")
                Dim Tablelocation_MAin As OleDbParameter = cmdOleDbCommand.Parameters.AddWithValue("@Tablelocation_MAin", "")
                Dim Dim_Base As OleDbParameter = cmdOleDbCommand.Parameters.AddWithValue("@Dim_Base", "")
                Dim refnum As OleDbParameter = cmdOleDbCommand.Parameters.AddWithValue("@refnum", "")
                Dim Concept_Id As OleDbParameter = cmdOleDbCommand.Parameters.AddWithValue("@Concept_Id", "")
                Dim Sheet As OleDbParameter = cmdOleDbCommand.Parameters.AddWithValue("@Sheet_", "")
                Dim value As OleDbParameter = cmdOleDbCommand.Parameters.Add("@value", OleDbType.Double, 8)
                ' value_decimal is the only Decimal parameter. It carries PreviousYear_value,
                ' while [value] carries CurrentYear_value; both pass through SessionState.Clean
                ' and CDec.
                Dim value_decimal As OleDbParameter = cmdOleDbCommand.Parameters.Add("@value_decimal", OleDbType.Decimal, 18)
                Dim Index_row As OleDbParameter = cmdOleDbCommand.Parameters.Add("@Index_row", OleDbType.Double, 8)
                Dim Row_key As OleDbParameter = cmdOleDbCommand.Parameters.AddWithValue("@Row_key", "")
                SessionState.ShowProgress(0, DtcurrentFormshow.Length)
                For Each staticRow As DataRow In DtcurrentFormshow
                    SessionState.ToStr("Importing the static tables...", 0, 0)
                    ' A static row is skipped when its Usecode appears as NEW_Usecode in the
                    ' ImportOptions table from Sendoption. Length <= 0 means no match was found,
                    ' so only unmatched rows are inserted.
                    If CurrentDataSet.Tables("ImportOptions").Select("NEW_Usecode = '" & SessionState.ToStr(CStr(staticRow("Usecode"))) & "'").Length <= 0 Then
                        cmdOleDbCommand.Parameters("@Fininsid_PreviousY").Value = CStr(staticRow("Scal_PY"))
                        cmdOleDbCommand.Parameters("@instanceid").Value = CStr(staticRow("DOCUMENT_OWNER_KEY"))
                        cmdOleDbCommand.Parameters("@Tablelocation_MAin").Value = CStr(staticRow("CurrentYear_Layer"))
                        cmdOleDbCommand.Parameters("@Dim_Base").Value = ""
                        cmdOleDbCommand.Parameters("@refnum").Value = CStr(staticRow("Usecode"))
                        cmdOleDbCommand.Parameters("@Concept_Id").Value = CStr(staticRow("Concept_Id"))
                        cmdOleDbCommand.Parameters("@Sheet_").Value = staticRow("CurrentYear_sheetName")
                        cmdOleDbCommand.Parameters("@value").Value = CDec(SessionState.Clean(staticRow("CurrentYear_value")))
                        cmdOleDbCommand.Parameters("@value_decimal").Value = CDec(SessionState.Clean(staticRow("PreviousYear_value")))
                        cmdOleDbCommand.Parameters("@Index_row").Value = CDbl(staticRow("Order_Row_Converted"))
                        cmdOleDbCommand.Parameters("@Row_key").Value = CStr(staticRow("CurrentYear_Converted_RowNumber"))
                        cmdOleDbCommand.CommandText = "INSERT INTO Static_Values (Fininsid_PreviousY, instanceid, Tablelocation_MAin, Dim_Base, refnum, Concept_Id, Sheet_, [value], value_decimal, Index_row, Row_key) VALUES (?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?)"
                        lngRecords = CInt(remObj.ExecuteNonQuery2017(AppSettings.Connection, cmdOleDbCommand.CommandText, AppSettings.ConnectionStatus, SessionState.ParametersToStringArray(cmdOleDbCommand)))
                    End If
                Next
                SessionState.EndProgress()
                cmdOleDbCommand.Parameters.Clear()
            End If

            ' The tables part runs only with All unchecked and ShowGroupHeaders False. It writes
            ' DimensionTexts rows to Table_Values, then DimensionExplicits rows to
            ' Dimension_Values.
            If chk_tables.Checked Then
                If Not chk_all.Checked AndAlso Not AppSettings.ShowGroupHeaders Then
                    Yes_no_id = False

                    ' Takes rows with current_Datasheet_Id 'Tables' in ascending
                    ' Order_Row_Converted order.
                    Dim Dtct() As DataRow = CurrentDataSet.Tables("DimensionTexts").Select("current_Datasheet_Id='Tables'", "Order_Row_Converted Asc")
                    SessionState.ShowProgress(0, Dtct.Length)
                    Dim Tablelocation_MAin As OleDbParameter = cmdOleDbCommand.Parameters.AddWithValue("@Tablelocation_MAin", "")
                    Dim instanceid1 As OleDbParameter = cmdOleDbCommand.Parameters.AddWithValue("@instanceid", "")
                    Dim Dim_Base As OleDbParameter = cmdOleDbCommand.Parameters.AddWithValue("@Dim_Base", "")
                    Dim Concept_Id As OleDbParameter = cmdOleDbCommand.Parameters.AddWithValue("@Concept_Id", "")
                    Dim Sheet_ As OleDbParameter = cmdOleDbCommand.Parameters.AddWithValue("@Sheet_", "")
                    Dim value As OleDbParameter = cmdOleDbCommand.Parameters.Add("@value", OleDbType.Double, 8)
                    Dim Row_key As OleDbParameter = cmdOleDbCommand.Parameters.AddWithValue("@Row_key", "")

                    For Each tableRow As DataRow In Dtct
                        SessionState.ToStr("Importing the tables...", 0, 0)
                        ' Here the exclusion test matches Concept_Id, not Usecode, against
                        ' NEW_Usecode in ImportOptions.
                        If CurrentDataSet.Tables("ImportOptions").Select("NEW_Usecode = '" & SessionState.ToStr(CStr(tableRow("Concept_Id"))) & "'").Length <= 0 Then
                            cmdOleDbCommand.Parameters("@Tablelocation_MAin").Value = CStr(tableRow("CurrentYear_Layer"))
                            cmdOleDbCommand.Parameters("@instanceid").Value = CStr(tableRow("DOCUMENT_OWNER_KEY"))
                            cmdOleDbCommand.Parameters("@Dim_Base").Value = CStr(tableRow("Dim_Base"))
                            cmdOleDbCommand.Parameters("@Concept_Id").Value = CStr(tableRow("Concept_Id"))
                            cmdOleDbCommand.Parameters("@Sheet_").Value = tableRow("CurrentYear_sheetName")
                            cmdOleDbCommand.Parameters("@value").Value = CDbl(tableRow("CurrentYear_value"))
                            cmdOleDbCommand.Parameters("@Row_key").Value = CStr(tableRow("CurrentYear_Converted_RowNumber"))
                            cmdOleDbCommand.CommandText = "INSERT INTO Table_Values (Tablelocation_MAin, instanceid, Dim_Base, Concept_Id, Sheet_, [value], Row_key) VALUES (?, ?, ?, ?, ?, ?, ?)"
                            lngRecords = CInt(remObj.ExecuteNonQuery2017(AppSettings.Connection, cmdOleDbCommand.CommandText, AppSettings.ConnectionStatus, SessionState.ParametersToStringArray(cmdOleDbCommand)))
                        End If
                    Next
                    SessionState.EndProgress()
                    cmdOleDbCommand.Parameters.Clear()

                    ' A separate command holds the seven Dimension_Values parameters, again added
                    ' in the column order of that INSERT.
                    Dim cmdOleDbCommand2 As OleDbCommand = New OleDbCommand()

                    ' Only DimensionExplicits rows with current_Datasheet_Id 'Dimension5' are
                    ' imported. The layer comes from CurrentYear_Layer5 and the sheet from
                    ' CurrentYear_ColumnName_dim5.
                    Dim dyclose5() As DataRow = CurrentDataSet.Tables("DimensionExplicits").Select("current_Datasheet_Id='Dimension5'")
                    Dim Tablelocation5 As OleDbParameter = cmdOleDbCommand2.Parameters.AddWithValue("@Tablelocation_MAin", "")
                    Dim Member5 As OleDbParameter = cmdOleDbCommand2.Parameters.AddWithValue("@Member5", "")
                    Dim value5 As OleDbParameter = cmdOleDbCommand2.Parameters.Add("@value", OleDbType.Double, 8)
                    Dim Isnumber5 As OleDbParameter = cmdOleDbCommand2.Parameters.Add("@Isnumber5", OleDbType.Integer, 4)
                    Dim signe5 As OleDbParameter = cmdOleDbCommand2.Parameters.Add("@signe5", OleDbType.Double, 8)
                    Dim decimal5 As OleDbParameter = cmdOleDbCommand2.Parameters.Add("@decimal5", OleDbType.Double, 8)
                    Dim Sheet_5 As OleDbParameter = cmdOleDbCommand2.Parameters.AddWithValue("@Sheet5", "")

                    For Each dimensionRow As DataRow In dyclose5
                        SessionState.ToStr("Importing the tables...", 0, 0)
                        cmdOleDbCommand2.Parameters("@Tablelocation_MAin").Value = CStr(dimensionRow("CurrentYear_Layer5"))
                        cmdOleDbCommand2.Parameters("@Member5").Value = CStr(dimensionRow("CurrentYear_Axis_Member_5"))
                        cmdOleDbCommand2.Parameters("@Value").Value = CDbl(dimensionRow("CurrentYear_value"))
                        ' Isnumber5 is written as 1 for every dimension row.
                        cmdOleDbCommand2.Parameters("@Isnumber5").Value = 1
                        cmdOleDbCommand2.Parameters("@signe5").Value = CDbl(dimensionRow("Signval5"))
                        cmdOleDbCommand2.Parameters("@decimal5").Value = CDbl(dimensionRow("CurrentYear_Decimals"))
                        cmdOleDbCommand2.Parameters("@Sheet5").Value = CStr(dimensionRow("CurrentYear_ColumnName_dim5"))
                        cmdOleDbCommand2.CommandText = "INSERT INTO Dimension_Values (Tablelocation_MAin, Member5, [value], Isnumber5, signe5, decimal5, Sheet5) VALUES (?, ?, ?, ?, ?, ?, ?)"
                        lngRecords = CInt(remObj.ExecuteNonQuery2017(AppSettings.Connection, cmdOleDbCommand2.CommandText, AppSettings.ConnectionStatus, SessionState.ParametersToStringArray(cmdOleDbCommand2)))
                    Next

                End If
            End If

            ' The all-data path runs only with All checked, no part box checked and all four
            ' imported flags False. checkorvalidation has already rejected the other combinations,
            ' so these tests repeat its rules.
            If chk_all.Checked Then
                If Not chk_financial.Checked Then
                    If Not chk_notes.Checked Then
                        If Not chk_Statictables.Checked Then
                            If Not chk_tables.Checked AndAlso Not AppSettings.AllowDelete AndAlso Not AppSettings.AllowInsert AndAlso Not AppSettings.ShowRowNumbers AndAlso Not AppSettings.ShowGroupHeaders Then
                                Handel_imports_All_Sheet()
                            End If
                        End If
                    End If
                End If
            End If

            ' Closes any progress display still open, including after the dimension loop, which
            ' has no EndProgress of its own.
            SessionState.EndProgress()

            ' Success is reported only when ConnectionStatus is empty and the last insert returned
            ' a positive count. If nothing was selected or every row was skipped, lngRecords stays
            ' 0 and no message appears. After the all-data path this local count is still 0, so
            ' that path's own message is not repeated here.
            If AppSettings.ConnectionStatus = "" AndAlso lngRecords > 0 Then
                Dim Result_Report As DialogResult = MessageBox.Show("The data of the previous year has been imported.", "Import Previous Year", MessageBoxButtons.OK, MessageBoxIcon.Information)
                btn_import.Enabled = True
                If Yes_no_id Then
                    SessionState.CancelCurrentInstance()
                End If
            End If
            ' The current-year instance is reloaded after every attempt that passed validation
            ' without an exception, whether or not rows were inserted.
            ReloadCurrentYearTables()

        Catch ex As Exception
            ' On failure the progress display is closed before the error is shown.
            SessionState.EndProgress()
            SessionState.ShowError("Error while importing the previous year: " & ex.Message)
        End Try
        ' Placed after the Try block, so it runs on success, after a caught exception, and after a
        ' failed validation alike.
        btn_import.Enabled = True
    End Sub

    ''' <summary>
    ''' Inserts all five parts in one pass using a single command, clearing its parameters between
    ''' parts. It then reports success, cancels the current instance through
    ''' SessionState.CancelCurrentInstance, reloads the current year and closes the dialog.
    ''' Statements and filters match those of btn_import_Click, except that the notes Dim_Base is
    ''' stored without SessionState.Clean. It relies on the connection opened in btn_import_Click
    ''' and on the checks already done there.
    ''' </summary>
    Private Sub Handel_imports_All_Sheet()
        Try
            Dim Len As Integer = 0
            Dim lngRecords As Integer
            Dim cmdOleDbCommand As OleDbCommand
            Dim DtcurrentFormshow() As DataRow
            ' This first pass only counts rows to set the progress maximum: 10 financial, 5 note,
            ' 3 static, 4 table and 2 dimension rows give Len = 24. The count includes rows that
            ' the layer or ImportOptions tests later skip. An exception here is swallowed, leaving
            ' Len with the parts counted so far.
            Try
                DtcurrentFormshow = CurrentDataSet.Tables("BaseLineP01").Select("DOCUMENT_OWNER_KEY<>''")
                Len = DtcurrentFormshow.Length
                DtcurrentFormshow = CurrentDataSet.Tables("DisclosuresP01").Select("CurrentYear=" & AppSettings.Current)
                Len = Len + DtcurrentFormshow.Length
                DtcurrentFormshow = CurrentDataSet.Tables("BaseLineP01").Select("current_Datasheet_Id='Static'", "CurrentYear_Order_Row_Converted Asc")
                Len = Len + DtcurrentFormshow.Length
                DtcurrentFormshow = CurrentDataSet.Tables("DimensionTexts").Select("current_Datasheet_Id='Tables'", "Order_Row_Converted Asc")
                Len = Len + DtcurrentFormshow.Length
                DtcurrentFormshow = CurrentDataSet.Tables("DimensionExplicits").Select("current_Datasheet_Id='Dimension5'")
                Len = Len + DtcurrentFormshow.Length
            Catch ex As Exception
            End Try
            lngRecords = 0
            cmdOleDbCommand = New OleDbCommand()
            ' With no rows in any part, the method returns before touching the database. No UPDATE
            ' is sent, no reload happens, and the form stays open.
            If Len = 0 Then
                Exit Sub
            End If

            SessionState.ShowProgress(0, Len)
            ' As in the single financial import, Imported is reset to 0 on every Instance_Status
            ' row and the refresh interval is zeroed before any insert.
            Dim tst As Integer = CInt(remObj.ExecuteNonQueryNew(AppSettings.Connection, "UPDATE Instance_Status SET Imported = 0", AppSettings.ConnectionStatus, Nothing))
            AppSettings.RefreshInterval = 0

            ' Financial statements
            Dim financialRows() As DataRow = CurrentDataSet.Tables("BaseLineP01").Select("DOCUMENT_OWNER_KEY<>''")
            ' Same positional list as the single financial import; the order must match the
            ' Financial_Values column list.
            Dim Fininsid_PreviousY As OleDbParameter = cmdOleDbCommand.Parameters.AddWithValue("@Fininsid_PreviousY", "")
            Dim instanceid As OleDbParameter = cmdOleDbCommand.Parameters.AddWithValue("@instanceid", "")
            Dim Tablelocation_MAin As OleDbParameter = cmdOleDbCommand.Parameters.AddWithValue("@Tablelocation_MAin", "")
            Dim Dim_Base As OleDbParameter = cmdOleDbCommand.Parameters.AddWithValue("@Dim_Base", "")
            Dim refnum As OleDbParameter = cmdOleDbCommand.Parameters.AddWithValue("@refnum", "")
            Dim Concept_Id As OleDbParameter = cmdOleDbCommand.Parameters.AddWithValue("@Concept_Id", "")
            Dim Sheet_ As OleDbParameter = cmdOleDbCommand.Parameters.AddWithValue("@Sheet_", "")
            Dim value As OleDbParameter = cmdOleDbCommand.Parameters.Add("@value", OleDbType.Double, 8)
            Dim Index_row As OleDbParameter = cmdOleDbCommand.Parameters.Add("@Index_row", OleDbType.Double, 8)
            Dim Row_key As OleDbParameter = cmdOleDbCommand.Parameters.AddWithValue("@Row_key", "")
            SessionState.ToStr("Importing the financial statements", 0, 0)
            For Each financialRow As DataRow In financialRows
                ' Layers containing StartPreviousReport, in any letter case, are skipped just as
                ' in the single import.
                If Not LCase(CStr(financialRow("CurrentYear_Layer"))).Contains("StartPreviousReport".ToLower()) Then
                    SessionState.ToStr("Importing all data...", 0, 0)
                    cmdOleDbCommand.Parameters("@Fininsid_PreviousY").Value = CStr(financialRow("Scal_PY"))
                    cmdOleDbCommand.Parameters("@instanceid").Value = CStr(financialRow("DOCUMENT_OWNER_KEY"))
                    cmdOleDbCommand.Parameters("@Tablelocation_MAin").Value = CStr(financialRow("CurrentYear_Layer"))
                    cmdOleDbCommand.Parameters("@Dim_Base").Value = ""
                    cmdOleDbCommand.Parameters("@refnum").Value = CStr(financialRow("Usecode"))
                    cmdOleDbCommand.Parameters("@Concept_Id").Value = ""
                    cmdOleDbCommand.Parameters("@Sheet_").Value = financialRow("CurrentYear_sheetName")
                    cmdOleDbCommand.Parameters("@value").Value = CDbl(financialRow("CurrentYear_value"))
                    cmdOleDbCommand.Parameters("@Index_row").Value = CDbl(financialRow("Order_Row_Converted"))
                    cmdOleDbCommand.Parameters("@Row_key").Value = CStr(financialRow("CurrentYear_Converted_RowNumber"))
                    cmdOleDbCommand.CommandText = "INSERT INTO Financial_Values (Fininsid_PreviousY, instanceid, Tablelocation_MAin, Dim_Base, refnum, Concept_Id, Sheet_, [value], Index_row, Row_key) VALUES (?, ?, ?, ?, ?, ?, ?, ?, ?, ?)"
                    lngRecords = CInt(remObj.ExecuteNonQuery2017(AppSettings.Connection, cmdOleDbCommand.CommandText, AppSettings.ConnectionStatus, SessionState.ParametersToStringArray(cmdOleDbCommand)))
                End If
            Next
            ' The same command serves all five INSERTs, so each part clears the parameters before
            ' the next part builds its list.
            cmdOleDbCommand.Parameters.Clear()

            ' Notes
            Dim Dtcurrentnote() As DataRow = CurrentDataSet.Tables("DisclosuresP01").Select("CurrentYear=" & AppSettings.Current)
            Dim instanceid1 As OleDbParameter = cmdOleDbCommand.Parameters.AddWithValue("@instanceid", "")
            Dim Notes_location As OleDbParameter = cmdOleDbCommand.Parameters.AddWithValue("@Tablelocation_MAin", "")
            Dim Dim_Base1 As OleDbParameter = cmdOleDbCommand.Parameters.AddWithValue("@Dim_Base", "")
            Dim notes_id As OleDbParameter = cmdOleDbCommand.Parameters.AddWithValue("@Concept_Id", "")
            Dim contextRef As OleDbParameter = cmdOleDbCommand.Parameters.AddWithValue("@contextRef", "")
            Dim value1 As OleDbParameter = cmdOleDbCommand.Parameters.Add("@value", OleDbType.Double, 8)
            SessionState.ToStr("Importing the notes", 0, 0)
            Dim sqlNotes As String
            For Each noteRow As DataRow In Dtcurrentnote
                SessionState.ToStr("Importing all data...", 0, 0)
                cmdOleDbCommand.Parameters("@instanceid").Value = CStr(noteRow("DOCUMENT_OWNER_KEY"))
                cmdOleDbCommand.Parameters("@Tablelocation_MAin").Value = CStr(noteRow("CurrentYear_Layer"))
                cmdOleDbCommand.Parameters("@Dim_Base").Value = CStr(noteRow("Dim_Base"))
                cmdOleDbCommand.Parameters("@Concept_Id").Value = CStr(noteRow("Concept_Id"))
                cmdOleDbCommand.Parameters("@contextRef").Value = CStr(noteRow("CurrentYear_CONTEXT"))
                cmdOleDbCommand.Parameters("@Value").Value = CDbl(noteRow("CurrentYear_contentNotes"))
                sqlNotes = "INSERT INTO Notes_Values (instanceid, Tablelocation_MAin, Dim_Base, Concept_Id, contextRef, [value]) VALUES (?, ?, ?, ?, ?, ?)"
                lngRecords = CInt(remObj.ExecuteNonQuery2017(AppSettings.Connection, sqlNotes, AppSettings.ConnectionStatus, SessionState.ParametersToStringArray(cmdOleDbCommand)))
            Next
            cmdOleDbCommand.Parameters.Clear()

            ' Static tables
            Dim DtcurrentFormshow2() As DataRow = CurrentDataSet.Tables("BaseLineP01").Select("current_Datasheet_Id='Static'", "CurrentYear_Order_Row_Converted Asc")
            Dim Fininsid_PreviousY2 As OleDbParameter = cmdOleDbCommand.Parameters.AddWithValue("@Fininsid_PreviousY", "")
            Dim instanceid2 As OleDbParameter = cmdOleDbCommand.Parameters.AddWithValue("@instanceid", "")
            Dim Tablelocation_MAin2 As OleDbParameter = cmdOleDbCommand.Parameters.AddWithValue("@Tablelocation_MAin", "")
            Dim Dim_Base2 As OleDbParameter = cmdOleDbCommand.Parameters.AddWithValue("@Dim_Base", "")
            Dim refnum2 As OleDbParameter = cmdOleDbCommand.Parameters.AddWithValue("@refnum", "")
            Dim Concept_Id2 As OleDbParameter = cmdOleDbCommand.Parameters.AddWithValue("@Concept_Id", "")
            Dim Sheet2 As OleDbParameter = cmdOleDbCommand.Parameters.AddWithValue("@Sheet_", "")
            Dim value2 As OleDbParameter = cmdOleDbCommand.Parameters.Add("@value", OleDbType.Double, 8)
            Dim value_decimal2 As OleDbParameter = cmdOleDbCommand.Parameters.Add("@value_decimal", OleDbType.Decimal, 18)
            Dim Index_row2 As OleDbParameter = cmdOleDbCommand.Parameters.Add("@Index_row", OleDbType.Double, 8)
            Dim Row_key2 As OleDbParameter = cmdOleDbCommand.Parameters.AddWithValue("@Row_key", "")
            SessionState.ToStr("Importing the static tables", 0, 0)
            For Each staticRow As DataRow In DtcurrentFormshow2
                SessionState.ToStr("Importing all data...", 0, 0)
                ' Static rows whose Usecode is listed as NEW_Usecode in ImportOptions are left
                ' out.
                If CurrentDataSet.Tables("ImportOptions").Select("NEW_Usecode = '" & SessionState.ToStr(CStr(staticRow("Usecode"))) & "'").Length <= 0 Then
                    cmdOleDbCommand.Parameters("@Fininsid_PreviousY").Value = CStr(staticRow("Scal_PY"))
                    cmdOleDbCommand.Parameters("@instanceid").Value = CStr(staticRow("DOCUMENT_OWNER_KEY"))
                    cmdOleDbCommand.Parameters("@Tablelocation_MAin").Value = CStr(staticRow("CurrentYear_Layer"))
                    cmdOleDbCommand.Parameters("@Dim_Base").Value = ""
                    cmdOleDbCommand.Parameters("@refnum").Value = CStr(staticRow("Usecode"))
                    cmdOleDbCommand.Parameters("@Concept_Id").Value = CStr(staticRow("Concept_Id"))
                    cmdOleDbCommand.Parameters("@Sheet_").Value = staticRow("CurrentYear_sheetName")
                    cmdOleDbCommand.Parameters("@value").Value = CDec(SessionState.Clean(staticRow("CurrentYear_value")))
                    cmdOleDbCommand.Parameters("@value_decimal").Value = CDec(SessionState.Clean(staticRow("PreviousYear_value")))
                    cmdOleDbCommand.Parameters("@Index_row").Value = CDbl(staticRow("Order_Row_Converted"))
                    cmdOleDbCommand.Parameters("@Row_key").Value = CStr(staticRow("CurrentYear_Converted_RowNumber"))
                    cmdOleDbCommand.CommandText = "INSERT INTO Static_Values (Fininsid_PreviousY, instanceid, Tablelocation_MAin, Dim_Base, refnum, Concept_Id, Sheet_, [value], value_decimal, Index_row, Row_key) VALUES (?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?)"
                    lngRecords = CInt(remObj.ExecuteNonQuery2017(AppSettings.Connection, cmdOleDbCommand.CommandText, AppSettings.ConnectionStatus, SessionState.ParametersToStringArray(cmdOleDbCommand)))
                End If
            Next
            cmdOleDbCommand.Parameters.Clear()

            ' Tables
            Dim DtcurrentFormshow1() As DataRow = CurrentDataSet.Tables("DimensionTexts").Select("current_Datasheet_Id='Tables'", "Order_Row_Converted Asc")
            SessionState.ToStr("Importing the tables", 0, 0)
            Dim Tablelocation_MAin1 As OleDbParameter = cmdOleDbCommand.Parameters.AddWithValue("@Tablelocation_MAin", "")
            Dim instanceid11 As OleDbParameter = cmdOleDbCommand.Parameters.AddWithValue("@instanceid", "")
            Dim Dim_Base11 As OleDbParameter = cmdOleDbCommand.Parameters.AddWithValue("@Dim_Base", "")
            Dim Concept_Id1 As OleDbParameter = cmdOleDbCommand.Parameters.AddWithValue("@Concept_Id", "")
            Dim Sheet_1 As OleDbParameter = cmdOleDbCommand.Parameters.AddWithValue("@Sheet_", "")
            Dim value1_table As OleDbParameter = cmdOleDbCommand.Parameters.Add("@value", OleDbType.Double, 8)
            Dim Row_key1 As OleDbParameter = cmdOleDbCommand.Parameters.AddWithValue("@Row_key", "")
            For Each tableRow As DataRow In DtcurrentFormshow1
                SessionState.ToStr("Importing all data...", 0, 0)
                ' Table rows are excluded by Concept_Id matched against NEW_Usecode.
                If CurrentDataSet.Tables("ImportOptions").Select("NEW_Usecode = '" & SessionState.ToStr(CStr(tableRow("Concept_Id"))) & "'").Length <= 0 Then
                    cmdOleDbCommand.Parameters("@Tablelocation_MAin").Value = CStr(tableRow("CurrentYear_Layer"))
                    cmdOleDbCommand.Parameters("@instanceid").Value = CStr(tableRow("DOCUMENT_OWNER_KEY"))
                    cmdOleDbCommand.Parameters("@Dim_Base").Value = CStr(tableRow("Dim_Base"))
                    cmdOleDbCommand.Parameters("@Concept_Id").Value = CStr(tableRow("Concept_Id"))
                    cmdOleDbCommand.Parameters("@Sheet_").Value = tableRow("CurrentYear_sheetName")
                    cmdOleDbCommand.Parameters("@value").Value = CDbl(tableRow("CurrentYear_value"))
                    cmdOleDbCommand.Parameters("@Row_key").Value = CStr(tableRow("CurrentYear_Converted_RowNumber"))
                    cmdOleDbCommand.CommandText = "INSERT INTO Table_Values (Tablelocation_MAin, instanceid, Dim_Base, Concept_Id, Sheet_, [value], Row_key) VALUES (?, ?, ?, ?, ?, ?, ?)"
                    lngRecords = CInt(remObj.ExecuteNonQuery2017(AppSettings.Connection, cmdOleDbCommand.CommandText, AppSettings.ConnectionStatus, SessionState.ParametersToStringArray(cmdOleDbCommand)))
                End If
            Next
            cmdOleDbCommand.Parameters.Clear()

            ' Dimension tables
            Dim dyclose5() As DataRow = CurrentDataSet.Tables("DimensionExplicits").Select("current_Datasheet_Id='Dimension5'")
            Dim Tablelocation5 As OleDbParameter = cmdOleDbCommand.Parameters.AddWithValue("@Tablelocation_MAin", "")
            Dim Member5 As OleDbParameter = cmdOleDbCommand.Parameters.AddWithValue("@Member5", "")
            Dim value5 As OleDbParameter = cmdOleDbCommand.Parameters.Add("@value", OleDbType.Double, 8)
            Dim Isnumber5 As OleDbParameter = cmdOleDbCommand.Parameters.Add("@Isnumber5", OleDbType.Integer, 4)
            Dim signe5 As OleDbParameter = cmdOleDbCommand.Parameters.Add("@signe5", OleDbType.Double, 8)
            Dim decimal5 As OleDbParameter = cmdOleDbCommand.Parameters.Add("@decimal5", OleDbType.Double, 8)
            Dim Sheet_5 As OleDbParameter = cmdOleDbCommand.Parameters.AddWithValue("@Sheet5", "")
            SessionState.ToStr("Importing the dimension tables", 0, 0)
            For Each dimensionRow As DataRow In dyclose5
                SessionState.ToStr("Importing all data...", 0, 0)
                cmdOleDbCommand.Parameters("@Tablelocation_MAin").Value = CStr(dimensionRow("CurrentYear_Layer5"))
                cmdOleDbCommand.Parameters("@Member5").Value = CStr(dimensionRow("CurrentYear_Axis_Member_5"))
                cmdOleDbCommand.Parameters("@Value").Value = CDbl(dimensionRow("CurrentYear_value"))
                ' Isnumber5 is always 1, as in the single import.
                cmdOleDbCommand.Parameters("@Isnumber5").Value = 1
                cmdOleDbCommand.Parameters("@signe5").Value = CDbl(dimensionRow("Signval5"))
                cmdOleDbCommand.Parameters("@decimal5").Value = CDbl(dimensionRow("CurrentYear_Decimals"))
                cmdOleDbCommand.Parameters("@Sheet5").Value = CStr(dimensionRow("CurrentYear_ColumnName_dim5"))
                cmdOleDbCommand.CommandText = "INSERT INTO Dimension_Values (Tablelocation_MAin, Member5, [value], Isnumber5, signe5, decimal5, Sheet5) VALUES (?, ?, ?, ?, ?, ?, ?)"
                lngRecords = CInt(remObj.ExecuteNonQuery2017(AppSettings.Connection, cmdOleDbCommand.CommandText, AppSettings.ConnectionStatus, SessionState.ParametersToStringArray(cmdOleDbCommand)))
            Next

            SessionState.EndProgress()

            ' The result of the last dimension insert decides whether the success message shows
            ' and the current instance is cancelled. If there are no dimension rows, the last
            ' insert of an earlier part decides instead.
            If AppSettings.ConnectionStatus = "" AndAlso lngRecords > 0 Then
                Dim Result_Report As DialogResult = MessageBox.Show("The data of the previous year has been imported.", "Information", MessageBoxButtons.OK, MessageBoxIcon.Information)
                SessionState.CancelCurrentInstance()
            End If
            ReloadCurrentYearTables()
            ' The dialog closes after the reload whether or not the success message appeared.
            ' btn_import_Click then continues with its own reload and re-enables the button.
            Me.Close()

        Catch ex As Exception
            ' Errors close the progress display, and the form stays open because Me.Close is
            ' skipped.
            SessionState.EndProgress()
            SessionState.ShowError("Error while importing all data of the previous year: " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Reloads the current-year instance through RemoteServerConnection, keyed by
    ''' AppSettings.Current as an integer. Failures, including a non-numeric Current, are shown to
    ''' the user and swallowed, so Sendoption, checkorvalidation and both import paths carry on
    ''' after a failed reload.
    ''' </summary>
    Private Sub ReloadCurrentYearTables()
        Try
            RemoteServerConnection.ReloadInstance(CInt(AppSettings.Current))
        Catch ex As Exception
            SessionState.ShowError("Error while reloading the current year: " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Escape closes the dialog the same way the Exit button does.
    ''' </summary>
    Private Sub Frm_ImportPreviousYear_KeyDown(sender As Object, e As KeyEventArgs) Handles MyBase.KeyDown
        If e.KeyCode = Keys.Escape Then
            Me.Close()
        End If
    End Sub
End Class
