Imports System.Data.OleDb
''' <summary>
''' Upgrade steps run at login against one company's Jet database. All three routines catch and
''' discard their exceptions, so a caller gets no sign of whether the steps succeeded.
''' </summary>
Module mdl_updateDatabaseAtLogin

    ''' <summary>
    ''' Applies a fixed set of corrections to Comp&lt;id&gt;.mdb each time it is called. Every
    ''' update writes constant values, so a second run on a file that is already updated gives the
    ''' same result. Most changes are repeated for MasterTreeCalNew, MasterTree and
    ''' MasterTreeTemplate to keep the three tables in step.
    ''' </summary>
    Public Sub UpdateDatabaseSingle(ByVal Global_CompId As Integer)
        ' StrSql holds each statement's text just before it is copied into the command. The empty
        ' starting value is never run, because every use assigns the text first.
        Dim StrSql As String = ""
        ' Stays False for the whole call. Its only use in this method is as the last argument
        ' passed to FillMissingTupples.
        Dim UpdateTemplate As Boolean = False
        ' Declared outside the Try so that the Finally block can still see it and close the
        ' connection when a statement in the middle throws.
        Dim objConnection As OleDbConnection = Nothing
        ' One Try covers the whole body, so the first statement that throws ends the run and every
        ' later statement is skipped until the next call. An update that matches no row raises no
        ' error and changes nothing.
        Try
            ' For Global_CompId 7 the file opened is <startup folder>\Database\Comp7.mdb. If that
            ' file cannot be opened, Open throws and nothing below runs.
            Dim strConnString As String = _
                "Provider=Microsoft.Jet.OLEDB.4.0;user id=admin;Jet OLEDB:Database Password=DB_PASSWORD_PLACEHOLDER" & ";" & _
                "Data Source=" & Application.StartupPath & "\Database\Comp" & Global_CompId.ToString & ".mdb"
            ' Only builds the connection object. If Open on the next line throws, objConnection is
            ' already set, so Finally calls Close on a connection that never opened, which
            ' OleDbConnection accepts without error.
            objConnection = New OleDbConnection(strConnString)
            objConnection.Open()

            ' One command object serves every statement in this method, and only its text changes.
            ' It has no transaction attached, so each statement is committed as soon as it runs,
            ' and a throw halfway leaves all earlier changes in the file.
            Dim Objcmd As New OleDbCommand
            Objcmd.Connection = objConnection

            'Now Execuate the sql query used for updating records.
            StrSql = "Update MasterTreeCalNew Set Extra3 = 'IN' where Name = 'NotesPriorPeriodAndExtraordinaryItems' " &
            "or Name = 'NotesForeignExchangeTransactions' or Name = 'NotesAuditorsRemuneration'"
            ' CommandType is reset to Text before every run. Text is already the default for a new
            ' OleDbCommand, so these assignments store the same value each time.
            Objcmd.CommandText = StrSql
            Objcmd.CommandType = CommandType.Text
            ' The count of affected rows that ExecuteNonQuery returns is discarded. A run where
            ' the Name filter finds nothing therefore looks the same as one that updated three
            ' rows.
            Objcmd.ExecuteNonQuery()

            ' The same three names and the same Extra3 value as for MasterTreeCalNew. Keeping the
            ' filter text identical across the tables is what keeps them in step.
            StrSql = "Update MasterTree Set Extra3 = 'IN' where Name = 'NotesPriorPeriodAndExtraordinaryItems' " &
            "or Name = 'NotesForeignExchangeTransactions' or Name = 'NotesAuditorsRemuneration'"
            Objcmd.CommandText = StrSql
            Objcmd.CommandType = CommandType.Text
            Objcmd.ExecuteNonQuery()

            ' Third copy, for MasterTreeTemplate. If the MasterTree statement threw, this one is
            ' never reached, and MasterTreeTemplate keeps its old Extra3 until a later login gets
            ' through the whole method.
            StrSql = "Update MasterTreeTemplate Set Extra3 = 'IN' where Name = 'NotesPriorPeriodAndExtraordinaryItems' " &
            "or Name = 'NotesForeignExchangeTransactions' or Name = 'NotesAuditorsRemuneration'"
            Objcmd.CommandText = StrSql
            Objcmd.CommandType = CommandType.Text
            Objcmd.ExecuteNonQuery()

            ' CalculationTree gets only this Extra3 change. The renames and weight changes below
            ' touch only the other three tables.
            StrSql = "Update CalculationTree Set Extra3 = 'IN' where Name = 'NotesPriorPeriodAndExtraordinaryItems' " &
            "or Name = 'NotesForeignExchangeTransactions' or Name = 'NotesAuditorsRemuneration'"
            Objcmd.CommandText = StrSql
            Objcmd.CommandType = CommandType.Text
            Objcmd.ExecuteNonQuery()

            'master table entries
            StrSql = "Update DesignationMas Set Designation = 'Company Secretary' where Id = 4"
            ' Overwrites the Designation text of whatever row has Id 4 in DesignationMas, whatever
            ' it held before. No other row of that table is touched.
            Objcmd.CommandText = StrSql
            Objcmd.CommandType = CommandType.Text
            Objcmd.ExecuteNonQuery()

            ' Renames go by Id only, so whatever row sits at Id 1109 in each table takes the new
            ' label. The same Id is taken to mean the same item in all three tables.
            StrSql = "Update MasterTreeCalNew Set ActualName = 'Other fixed assets, net' where Id = 1109"
            ' For example, a MasterTreeCalNew row with Id 1109 and any earlier ActualName ends up
            ' as 'Other fixed assets, net'. Its Name and every other column stay as they were.
            Objcmd.CommandText = StrSql
            Objcmd.CommandType = CommandType.Text
            Objcmd.ExecuteNonQuery()

            ' Each table is updated by its own statement with no transaction. A failure here would
            ' leave MasterTreeCalNew with the new label at 1109 while MasterTree and
            ' MasterTreeTemplate keep the old one.
            StrSql = "Update MasterTree Set ActualName = 'Other fixed assets, net' where Id = 1109"
            Objcmd.CommandText = StrSql
            Objcmd.CommandType = CommandType.Text
            Objcmd.ExecuteNonQuery()

            StrSql = "Update MasterTreeTemplate Set ActualName = 'Other fixed assets, net' where Id = 1109"
            Objcmd.CommandText = StrSql
            Objcmd.CommandType = CommandType.Text
            Objcmd.ExecuteNonQuery()

            ' Ids 1142, 1153, 1174 and 1222 follow the same three-statement pattern. Each label is
            ' written once per table, and no statement reads back what was there before.
            StrSql = "Update MasterTreeCalNew Set ActualName = 'Accumulated depreciation furniture fixtures' where Id = 1142"
            Objcmd.CommandText = StrSql
            Objcmd.CommandType = CommandType.Text
            Objcmd.ExecuteNonQuery()

            StrSql = "Update MasterTree Set ActualName = 'Accumulated depreciation furniture fixtures' where Id = 1142"
            Objcmd.CommandText = StrSql
            Objcmd.CommandType = CommandType.Text
            Objcmd.ExecuteNonQuery()

            StrSql = "Update MasterTreeTemplate Set ActualName = 'Accumulated depreciation furniture fixtures' where Id = 1142"
            Objcmd.CommandText = StrSql
            Objcmd.CommandType = CommandType.Text
            Objcmd.ExecuteNonQuery()

            ' If one of the three tables has no row at 1153, its statement changes nothing. The
            ' tables can then differ in this label without any error or sign.
            StrSql = "Update MasterTreeCalNew Set ActualName = 'Accumulated depreciation leasehold vehicles' where Id = 1153"
            Objcmd.CommandText = StrSql
            Objcmd.CommandType = CommandType.Text
            Objcmd.ExecuteNonQuery()

            StrSql = "Update MasterTree Set ActualName = 'Accumulated depreciation leasehold vehicles' where Id = 1153"
            Objcmd.CommandText = StrSql
            Objcmd.CommandType = CommandType.Text
            Objcmd.ExecuteNonQuery()

            StrSql = "Update MasterTreeTemplate Set ActualName = 'Accumulated depreciation leasehold vehicles' where Id = 1153"
            Objcmd.CommandText = StrSql
            Objcmd.CommandType = CommandType.Text
            Objcmd.ExecuteNonQuery()

            StrSql = "Update MasterTreeCalNew Set ActualName = 'Accumulated amortisation commercial contractual rights' where Id = 1174"
            Objcmd.CommandText = StrSql
            Objcmd.CommandType = CommandType.Text
            Objcmd.ExecuteNonQuery()

            StrSql = "Update MasterTree Set ActualName = 'Accumulated amortisation commercial contractual rights' where Id = 1174"
            Objcmd.CommandText = StrSql
            Objcmd.CommandType = CommandType.Text
            Objcmd.ExecuteNonQuery()

            StrSql = "Update MasterTreeTemplate Set ActualName = 'Accumulated amortisation commercial contractual rights' where Id = 1174"
            Objcmd.CommandText = StrSql
            Objcmd.CommandType = CommandType.Text
            Objcmd.ExecuteNonQuery()

            StrSql = "Update MasterTreeCalNew Set ActualName = 'Accumulated impairment railway sidings' where Id = 1222"
            Objcmd.CommandText = StrSql
            Objcmd.CommandType = CommandType.Text
            Objcmd.ExecuteNonQuery()

            StrSql = "Update MasterTree Set ActualName = 'Accumulated impairment railway sidings' where Id = 1222"
            Objcmd.CommandText = StrSql
            Objcmd.CommandType = CommandType.Text
            Objcmd.ExecuteNonQuery()

            StrSql = "Update MasterTreeTemplate Set ActualName = 'Accumulated impairment railway sidings' where Id = 1222"
            Objcmd.CommandText = StrSql
            Objcmd.CommandType = CommandType.Text
            Objcmd.ExecuteNonQuery()

            ' Ids 1246, 1253, 1261, 1267, 1272 and 1290 get labels ending in ', gross'. Only
            ' ActualName is written, so PatentID, TagOrder and TagWeitht of these rows stay as
            ' they were.
            StrSql = "Update MasterTreeCalNew Set ActualName = 'Lease hold land, gross' where Id = 1246"
            Objcmd.CommandText = StrSql
            Objcmd.CommandType = CommandType.Text
            Objcmd.ExecuteNonQuery()

            StrSql = "Update MasterTree Set ActualName = 'Lease hold land, gross' where Id = 1246"
            Objcmd.CommandText = StrSql
            Objcmd.CommandType = CommandType.Text
            Objcmd.ExecuteNonQuery()

            StrSql = "Update MasterTreeTemplate Set ActualName = 'Lease hold land, gross' where Id = 1246"
            Objcmd.CommandText = StrSql
            Objcmd.CommandType = CommandType.Text
            Objcmd.ExecuteNonQuery()

            StrSql = "Update MasterTreeCalNew Set ActualName = 'Residential building, gross' where Id = 1253"
            Objcmd.CommandText = StrSql
            Objcmd.CommandType = CommandType.Text
            Objcmd.ExecuteNonQuery()

            StrSql = "Update MasterTree Set ActualName = 'Residential building, gross' where Id = 1253"
            Objcmd.CommandText = StrSql
            Objcmd.CommandType = CommandType.Text
            Objcmd.ExecuteNonQuery()

            StrSql = "Update MasterTreeTemplate Set ActualName = 'Residential building, gross' where Id = 1253"
            Objcmd.CommandText = StrSql
            Objcmd.CommandType = CommandType.Text
            Objcmd.ExecuteNonQuery()

            StrSql = "Update MasterTreeCalNew Set ActualName = 'Office equipments, gross' where Id = 1261"
            Objcmd.CommandText = StrSql
            Objcmd.CommandType = CommandType.Text
            Objcmd.ExecuteNonQuery()

            StrSql = "Update MasterTree Set ActualName = 'Office equipments, gross' where Id = 1261"
            Objcmd.CommandText = StrSql
            Objcmd.CommandType = CommandType.Text
            Objcmd.ExecuteNonQuery()

            StrSql = "Update MasterTreeTemplate Set ActualName = 'Office equipments, gross' where Id = 1261"
            Objcmd.CommandText = StrSql
            Objcmd.CommandType = CommandType.Text
            Objcmd.ExecuteNonQuery()

            StrSql = "Update MasterTreeCalNew Set ActualName = 'Ships vessels, gross' where Id = 1267"
            Objcmd.CommandText = StrSql
            Objcmd.CommandType = CommandType.Text
            Objcmd.ExecuteNonQuery()

            StrSql = "Update MasterTree Set ActualName = 'Ships vessels, gross' where Id = 1267"
            Objcmd.CommandText = StrSql
            Objcmd.CommandType = CommandType.Text
            Objcmd.ExecuteNonQuery()

            StrSql = "Update MasterTreeTemplate Set ActualName = 'Ships vessels, gross' where Id = 1267"
            Objcmd.CommandText = StrSql
            Objcmd.CommandType = CommandType.Text
            Objcmd.ExecuteNonQuery()

            StrSql = "Update MasterTreeCalNew Set ActualName = 'Leasehold improvements, gross' where Id = 1272"
            Objcmd.CommandText = StrSql
            Objcmd.CommandType = CommandType.Text
            Objcmd.ExecuteNonQuery()

            StrSql = "Update MasterTree Set ActualName = 'Leasehold improvements, gross' where Id = 1272"
            Objcmd.CommandText = StrSql
            Objcmd.CommandType = CommandType.Text
            Objcmd.ExecuteNonQuery()

            StrSql = "Update MasterTreeTemplate Set ActualName = 'Leasehold improvements, gross' where Id = 1272"
            Objcmd.CommandText = StrSql
            Objcmd.CommandType = CommandType.Text
            Objcmd.ExecuteNonQuery()

            StrSql = "Update MasterTreeCalNew Set ActualName = 'Acquired goodwill, gross' where Id = 1290"
            Objcmd.CommandText = StrSql
            Objcmd.CommandType = CommandType.Text
            Objcmd.ExecuteNonQuery()

            StrSql = "Update MasterTree Set ActualName = 'Acquired goodwill, gross' where Id = 1290"
            Objcmd.CommandText = StrSql
            Objcmd.CommandType = CommandType.Text
            Objcmd.ExecuteNonQuery()

            StrSql = "Update MasterTreeTemplate Set ActualName = 'Acquired goodwill, gross' where Id = 1290"
            Objcmd.CommandText = StrSql
            Objcmd.CommandType = CommandType.Text
            Objcmd.ExecuteNonQuery()

            ' Id 1157 comes after 1290 in this sequence. The order of the rename statements does
            ' not matter, since each touches a different Id and sets a constant.
            StrSql = "Update MasterTreeCalNew Set ActualName = 'Accumulated depreciation railway sidings' where Id = 1157"
            Objcmd.CommandText = StrSql
            Objcmd.CommandType = CommandType.Text
            Objcmd.ExecuteNonQuery()

            StrSql = "Update MasterTree Set ActualName = 'Accumulated depreciation railway sidings' where Id = 1157"
            Objcmd.CommandText = StrSql
            Objcmd.CommandType = CommandType.Text
            Objcmd.ExecuteNonQuery()

            StrSql = "Update MasterTreeTemplate Set ActualName = 'Accumulated depreciation railway sidings' where Id = 1157"
            Objcmd.CommandText = StrSql
            Objcmd.CommandType = CommandType.Text
            Objcmd.ExecuteNonQuery()

            ' Ids 1220 and 1225 sit next to 1222, which was renamed above. Each Id has its own
            ' statement, so changing one label never affects the rows around it.
            StrSql = "Update MasterTreeCalNew Set ActualName = 'Accumulated impairment livestock' where Id = 1220"
            Objcmd.CommandText = StrSql
            Objcmd.CommandType = CommandType.Text
            Objcmd.ExecuteNonQuery()

            StrSql = "Update MasterTree Set ActualName = 'Accumulated impairment livestock' where Id = 1220"
            Objcmd.CommandText = StrSql
            Objcmd.CommandType = CommandType.Text
            Objcmd.ExecuteNonQuery()

            StrSql = "Update MasterTreeTemplate Set ActualName = 'Accumulated impairment livestock' where Id = 1220"
            Objcmd.CommandText = StrSql
            Objcmd.CommandType = CommandType.Text
            Objcmd.ExecuteNonQuery()

            StrSql = "Update MasterTreeCalNew Set ActualName = 'Accumulated impairment mines quarries' where Id = 1225"
            Objcmd.CommandText = StrSql
            Objcmd.CommandType = CommandType.Text
            Objcmd.ExecuteNonQuery()

            StrSql = "Update MasterTree Set ActualName = 'Accumulated impairment mines quarries' where Id = 1225"
            Objcmd.CommandText = StrSql
            Objcmd.CommandType = CommandType.Text
            Objcmd.ExecuteNonQuery()

            StrSql = "Update MasterTreeTemplate Set ActualName = 'Accumulated impairment mines quarries' where Id = 1225"
            Objcmd.CommandText = StrSql
            Objcmd.CommandType = CommandType.Text
            Objcmd.ExecuteNonQuery()

            ' Id 1242 gets the bare label 'Gross block'. Ids 406 and 407 below get the longer
            ' end-of-period and beginning-of-period labels, so the three stay distinct when later
            ' statements filter by ActualName.
            StrSql = "Update MasterTreeCalNew Set ActualName = 'Gross block' where Id = 1242"
            Objcmd.CommandText = StrSql
            Objcmd.CommandType = CommandType.Text
            Objcmd.ExecuteNonQuery()

            StrSql = "Update MasterTree Set ActualName = 'Gross block' where Id = 1242"
            Objcmd.CommandText = StrSql
            Objcmd.CommandType = CommandType.Text
            Objcmd.ExecuteNonQuery()

            StrSql = "Update MasterTreeTemplate Set ActualName = 'Gross block' where Id = 1242"
            Objcmd.CommandText = StrSql
            Objcmd.CommandType = CommandType.Text
            Objcmd.ExecuteNonQuery()

            ' Ids 1256, 1264, 1275 and 1293 also end in ', gross'. In this stretch of the 1200s,
            ' 1242 is the only rename without that suffix.
            StrSql = "Update MasterTreeCalNew Set ActualName = 'Other building, gross' where Id = 1256"
            Objcmd.CommandText = StrSql
            Objcmd.CommandType = CommandType.Text
            Objcmd.ExecuteNonQuery()

            StrSql = "Update MasterTree Set ActualName = 'Other building, gross' where Id = 1256"
            Objcmd.CommandText = StrSql
            Objcmd.CommandType = CommandType.Text
            Objcmd.ExecuteNonQuery()

            StrSql = "Update MasterTreeTemplate Set ActualName = 'Other building, gross' where Id = 1256"
            Objcmd.CommandText = StrSql
            Objcmd.CommandType = CommandType.Text
            Objcmd.ExecuteNonQuery()

            StrSql = "Update MasterTreeCalNew Set ActualName = 'Other equipments, gross' where Id = 1264"
            Objcmd.CommandText = StrSql
            Objcmd.CommandType = CommandType.Text
            Objcmd.ExecuteNonQuery()

            StrSql = "Update MasterTree Set ActualName = 'Other equipments, gross' where Id = 1264"
            Objcmd.CommandText = StrSql
            Objcmd.CommandType = CommandType.Text
            Objcmd.ExecuteNonQuery()

            StrSql = "Update MasterTreeTemplate Set ActualName = 'Other equipments, gross' where Id = 1264"
            Objcmd.CommandText = StrSql
            Objcmd.CommandType = CommandType.Text
            Objcmd.ExecuteNonQuery()

            StrSql = "Update MasterTreeCalNew Set ActualName = 'Leasehold equipments, gross' where Id = 1275"
            Objcmd.CommandText = StrSql
            Objcmd.CommandType = CommandType.Text
            Objcmd.ExecuteNonQuery()

            StrSql = "Update MasterTree Set ActualName = 'Leasehold equipments, gross' where Id = 1275"
            Objcmd.CommandText = StrSql
            Objcmd.CommandType = CommandType.Text
            Objcmd.ExecuteNonQuery()

            StrSql = "Update MasterTreeTemplate Set ActualName = 'Leasehold equipments, gross' where Id = 1275"
            Objcmd.CommandText = StrSql
            Objcmd.CommandType = CommandType.Text
            Objcmd.ExecuteNonQuery()

            StrSql = "Update MasterTreeCalNew Set ActualName = 'Patents trademarks design, gross' where Id = 1293"
            Objcmd.CommandText = StrSql
            Objcmd.CommandType = CommandType.Text
            Objcmd.ExecuteNonQuery()

            StrSql = "Update MasterTree Set ActualName = 'Patents trademarks design, gross' where Id = 1293"
            Objcmd.CommandText = StrSql
            Objcmd.CommandType = CommandType.Text
            Objcmd.ExecuteNonQuery()

            StrSql = "Update MasterTreeTemplate Set ActualName = 'Patents trademarks design, gross' where Id = 1293"
            Objcmd.CommandText = StrSql
            Objcmd.CommandType = CommandType.Text
            Objcmd.ExecuteNonQuery()

            ' These two Ids are far lower than the others in this group, but the statement shape
            ' is the same: a constant label written by Id into each of the three tables.
            StrSql = "Update MasterTreeCalNew Set ActualName = 'Gross block, at end of period' where Id = 406"
            Objcmd.CommandText = StrSql
            Objcmd.CommandType = CommandType.Text
            Objcmd.ExecuteNonQuery()

            StrSql = "Update MasterTree Set ActualName = 'Gross block, at end of period' where Id = 406"
            Objcmd.CommandText = StrSql
            Objcmd.CommandType = CommandType.Text
            Objcmd.ExecuteNonQuery()

            StrSql = "Update MasterTreeTemplate Set ActualName = 'Gross block, at end of period' where Id = 406"
            Objcmd.CommandText = StrSql
            Objcmd.CommandType = CommandType.Text
            Objcmd.ExecuteNonQuery()

            StrSql = "Update MasterTreeCalNew Set ActualName = 'Gross block, at beginning of period' where Id = 407"
            Objcmd.CommandText = StrSql
            Objcmd.CommandType = CommandType.Text
            Objcmd.ExecuteNonQuery()

            StrSql = "Update MasterTree Set ActualName = 'Gross block, at beginning of period' where Id = 407"
            Objcmd.CommandText = StrSql
            Objcmd.CommandType = CommandType.Text
            Objcmd.ExecuteNonQuery()

            StrSql = "Update MasterTreeTemplate Set ActualName = 'Gross block, at beginning of period' where Id = 407"
            Objcmd.CommandText = StrSql
            Objcmd.CommandType = CommandType.Text
            Objcmd.ExecuteNonQuery()

            ' Only Ids 4082 and 4085 are listed, so 4083 and 4084 keep their Mandatory value. The
            ' value is given as the quoted text '1', the same form used for '0' in the inserts of
            ' FillMissingTupples.
            StrSql = "Update MasterTreeCalNew Set Mandatory = '1' where Id in (4082,4085)"
            Objcmd.CommandText = StrSql
            Objcmd.CommandType = CommandType.Text
            Objcmd.ExecuteNonQuery()

            StrSql = "Update MasterTree Set Mandatory = '1' where Id in (4082,4085)"
            Objcmd.CommandText = StrSql
            Objcmd.CommandType = CommandType.Text
            Objcmd.ExecuteNonQuery()

            StrSql = "Update MasterTreeTemplate Set Mandatory = '1' where Id in (4082,4085)"
            Objcmd.CommandText = StrSql
            Objcmd.CommandType = CommandType.Text
            Objcmd.ExecuteNonQuery()

            'update Template as per revision
            Call FillMissingTupples("", 2, Global_CompId, UpdateTemplate)

            ' Runs after FillMissingTupples returns. That routine catches its own errors, so this
            ' update and all later ones run whether or not its inserts happened. The Integer
            ' company id was passed to it as the string cid.
            StrSql = "Update MasterTreeCalNew Set Extra3 = 'IN' where Name = 'NotesDirectorsRemunerationAndOtherInformation'"
            Objcmd.CommandText = StrSql
            Objcmd.CommandType = CommandType.Text
            Objcmd.ExecuteNonQuery()

            StrSql = "Update MasterTree Set Extra3 = 'IN' where Name = 'NotesDirectorsRemunerationAndOtherInformation'"
            Objcmd.CommandText = StrSql
            Objcmd.CommandType = CommandType.Text
            Objcmd.ExecuteNonQuery()

            StrSql = "Update MasterTreeTemplate Set Extra3 = 'IN' where Name = 'NotesDirectorsRemunerationAndOtherInformation'"
            Objcmd.CommandText = StrSql
            Objcmd.CommandType = CommandType.Text
            Objcmd.ExecuteNonQuery()

            'update Template as per revision
            StrSql = "Update MasterTreeCalNew Set ActualName = 'Equity share warrants at end of period' where Id = 2185 and Name = 'EquityShareWarrants'"
            ' Both Id 2185 and Name 'EquityShareWarrants' must match. A row at 2185 with another
            ' Name keeps its label, and a row named EquityShareWarrants at another Id is untouched
            ' too.
            Objcmd.CommandText = StrSql
            Objcmd.CommandType = CommandType.Text
            Objcmd.ExecuteNonQuery()

            StrSql = "Update MasterTree Set ActualName = 'Equity share warrants at end of period' where Id = 2185 and Name = 'EquityShareWarrants'"
            Objcmd.CommandText = StrSql
            Objcmd.CommandType = CommandType.Text
            Objcmd.ExecuteNonQuery()

            StrSql = "Update MasterTreeTemplate Set ActualName = 'Equity share warrants at end of period' where Id = 2185 and Name = 'EquityShareWarrants'"
            Objcmd.CommandText = StrSql
            Objcmd.CommandType = CommandType.Text
            Objcmd.ExecuteNonQuery()

            'update Template as per revision
            StrSql = "Update MasterTreeCalNew Set TagWeitht = '-1' where Id in (2259,2262,2263,2264,2265)"
            ' Five Ids get weight -1. Ids 2260 and 2261 are not in the list and are left as they
            ' are by this statement. As with Mandatory, the weight is written as quoted text.
            Objcmd.CommandText = StrSql
            Objcmd.CommandType = CommandType.Text
            Objcmd.ExecuteNonQuery()

            StrSql = "Update MasterTree Set TagWeitht = '-1' where Id in (2259,2262,2263,2264,2265)"
            Objcmd.CommandText = StrSql
            Objcmd.CommandType = CommandType.Text
            Objcmd.ExecuteNonQuery()

            StrSql = "Update MasterTreeTemplate Set TagWeitht = '-1' where Id in (2259,2262,2263,2264,2265)"
            Objcmd.CommandText = StrSql
            Objcmd.CommandType = CommandType.Text
            Objcmd.ExecuteNonQuery()

            'update Data Type and Data Length of FixedAssets Table
            Objcmd.CommandText = "ALTER TABLE FixedAssets ALTER COLUMN Flag1 double"
            Objcmd.CommandType = CommandType.Text
            Objcmd.ExecuteNonQuery()

            ' Flag2 follows Flag1. Flag3 is not in this group and keeps its current type.
            Objcmd.CommandText = "ALTER TABLE FixedAssets ALTER COLUMN Flag2 double"
            Objcmd.CommandType = CommandType.Text
            Objcmd.ExecuteNonQuery()

            ' Flag4 is the last altered column. After all three succeed once, the same ALTER
            ' statements run again at every later login, against columns that already have this
            ' type.
            Objcmd.CommandText = "ALTER TABLE FixedAssets ALTER COLUMN Flag4 double"
            Objcmd.CommandType = CommandType.Text
            Objcmd.ExecuteNonQuery()

            ' This uses the same Id and Name pairing as above, so a row at 2532 with another name
            ' is not changed.
            StrSql = "Update MasterTreeCalNew Set TagWeitht = '-1' where Id = 2532 and Name = 'CapitalisationManufacturingServiceCost'"
            Objcmd.CommandText = StrSql
            Objcmd.CommandType = CommandType.Text
            Objcmd.ExecuteNonQuery()

            StrSql = "Update MasterTree Set TagWeitht = '-1' where Id = 2532 and Name = 'CapitalisationManufacturingServiceCost'"
            Objcmd.CommandText = StrSql
            Objcmd.CommandType = CommandType.Text
            Objcmd.ExecuteNonQuery()

            StrSql = "Update MasterTreeTemplate Set TagWeitht = '-1' where Id = 2532 and Name = 'CapitalisationManufacturingServiceCost'"
            Objcmd.CommandText = StrSql
            Objcmd.CommandType = CommandType.Text
            Objcmd.ExecuteNonQuery()


            ' Rows are matched by ActualName, not by Id, so every row that carries one of these
            ' labels gets weight 1, wherever it sits in the tree. A label spelled differently in
            ' the file is not matched.
            StrSql = "Update MasterTreeCalNew Set TagWeitht = '1' where ActualName in " & _
                    "('Stock of Raw Materials, Opening Balance','Purchase raw materials during year','Incidental expenses purchase raw material','Adjustments raw materials'," & _
                    "'Stock of Packing Materials, Opening Balance','Purchase packing materials during year'," & _
                    "'Stock of Stores and Spares, Opening Balance','Purchase stores spares during year'," & _
                    "'Stock of Other Materials, Opening Balance','Purchase other materials during year'," & _
                    "'Stock of Traded Goods, Opening Balance','Purchase traded goods during year','Stock of Finished Goods, Opening Balance','Purchase of finished goods during period'," & _
                    "'Stock of Work-in-Progress, Opening Balance','Stock of Other Inventories, Opening Balance')"
            ' Example: a row in any of the three tables whose ActualName is 'Purchase raw
            ' materials during year' gets TagWeitht '1', whatever its Id or Name.
            Objcmd.CommandText = StrSql
            Objcmd.CommandType = CommandType.Text
            Objcmd.ExecuteNonQuery()


            ' This label list must stay word for word the same as in the MasterTreeCalNew
            ' statement. A label dropped from one copy would leave that table with a different
            ' weight for the item.
            StrSql = "Update MasterTree Set TagWeitht = '1' where ActualName in " & _
                    "('Stock of Raw Materials, Opening Balance','Purchase raw materials during year','Incidental expenses purchase raw material','Adjustments raw materials'," & _
                    "'Stock of Packing Materials, Opening Balance','Purchase packing materials during year'," & _
                    "'Stock of Stores and Spares, Opening Balance','Purchase stores spares during year'," & _
                    "'Stock of Other Materials, Opening Balance','Purchase other materials during year'," & _
                    "'Stock of Traded Goods, Opening Balance','Purchase traded goods during year','Stock of Finished Goods, Opening Balance','Purchase of finished goods during period'," & _
                    "'Stock of Work-in-Progress, Opening Balance','Stock of Other Inventories, Opening Balance')"
            Objcmd.CommandText = StrSql
            Objcmd.CommandType = CommandType.Text
            Objcmd.ExecuteNonQuery()

            ' Third copy of the same sixteen labels. Opening balances and purchases get +1 here,
            ' while closing balances, returns and transfers in the next group get -1.
            StrSql = "Update MasterTreeTemplate Set TagWeitht = '1' where ActualName in " & _
                    "('Stock of Raw Materials, Opening Balance','Purchase raw materials during year','Incidental expenses purchase raw material','Adjustments raw materials'," & _
                    "'Stock of Packing Materials, Opening Balance','Purchase packing materials during year'," & _
                    "'Stock of Stores and Spares, Opening Balance','Purchase stores spares during year'," & _
                    "'Stock of Other Materials, Opening Balance','Purchase other materials during year'," & _
                    "'Stock of Traded Goods, Opening Balance','Purchase traded goods during year','Stock of Finished Goods, Opening Balance','Purchase of finished goods during period'," & _
                    "'Stock of Work-in-Progress, Opening Balance','Stock of Other Inventories, Opening Balance')"
            Objcmd.CommandText = StrSql
            Objcmd.CommandType = CommandType.Text
            Objcmd.ExecuteNonQuery()


            ' This list includes 'Capitalisation raw other materials', so all of those rows are -1
            ' until the id > 2730 update below runs.
            StrSql = "Update MasterTreeCalNew Set TagWeitht = '-1' where ActualName in " & _
                    "('Transfer sale raw materials','Return raw materials purchased','Stock of Raw Materials, Closing Balance','Stock of Packing Materials, Closing Balance','Stock of Stores and Spares, Closing Balance','Stock of Other Materials, Closing Balance','Stock of Traded Goods, Closing Balance','Stock of Finished Goods, Closing Balance','Stock of Work-in-Progress, Closing Balance','Stock of Other Inventories, Closing Balance','Capitalisation raw other materials')"
            ' Eleven labels get -1 in this group. A label in both this list and the +1 list would
            ' end at -1, since this statement runs later. As written, the two lists share no
            ' label.
            Objcmd.CommandText = StrSql
            Objcmd.CommandType = CommandType.Text
            Objcmd.ExecuteNonQuery()


            ' The same eleven labels for MasterTree. Any edit to the list has to be copied to the
            ' other two tables' statements.
            StrSql = "Update MasterTree Set TagWeitht = '-1' where ActualName in " & _
                    "('Transfer sale raw materials','Return raw materials purchased','Stock of Raw Materials, Closing Balance','Stock of Packing Materials, Closing Balance','Stock of Stores and Spares, Closing Balance','Stock of Other Materials, Closing Balance','Stock of Traded Goods, Closing Balance','Stock of Finished Goods, Closing Balance','Stock of Work-in-Progress, Closing Balance','Stock of Other Inventories, Closing Balance','Capitalisation raw other materials')"
            Objcmd.CommandText = StrSql
            Objcmd.CommandType = CommandType.Text
            Objcmd.ExecuteNonQuery()

            ' The same eleven labels for MasterTreeTemplate, which completes the -1 group across
            ' the three tables.
            StrSql = "Update MasterTreeTemplate Set TagWeitht = '-1' where ActualName in " & _
                    "('Transfer sale raw materials','Return raw materials purchased','Stock of Raw Materials, Closing Balance','Stock of Packing Materials, Closing Balance','Stock of Stores and Spares, Closing Balance','Stock of Other Materials, Closing Balance','Stock of Traded Goods, Closing Balance','Stock of Finished Goods, Closing Balance','Stock of Work-in-Progress, Closing Balance','Stock of Other Inventories, Closing Balance','Capitalisation raw other materials')"
            Objcmd.CommandText = StrSql
            Objcmd.CommandType = CommandType.Text
            Objcmd.ExecuteNonQuery()

            ' This must stay after the closing-balance update above, which sets every
            ' 'Capitalisation raw other materials' row to -1. Here only the rows with id above
            ' 2730 are switched back to 1. Swapping the two steps would leave all of them at -1.
            StrSql = "Update MasterTreeCalNew Set TagWeitht = '1' where ActualName = 'Capitalisation raw other materials' and id > 2730"
            ' Example: a 'Capitalisation raw other materials' row at id 2740 is set to -1 in the
            ' step above and back to 1 here, while one at id 2600 stays at -1.
            Objcmd.CommandText = StrSql
            Objcmd.CommandType = CommandType.Text
            Objcmd.ExecuteNonQuery()

            StrSql = "Update MasterTree Set TagWeitht = '1' where ActualName = 'Capitalisation raw other materials' and id > 2730"
            Objcmd.CommandText = StrSql
            Objcmd.CommandType = CommandType.Text
            Objcmd.ExecuteNonQuery()

            ' The lowercase id in this filter names the same column as Id elsewhere, since Jet
            ' column names are not case-sensitive.
            StrSql = "Update MasterTreeTemplate Set TagWeitht = '1' where ActualName = 'Capitalisation raw other materials' and id > 2730"
            Objcmd.CommandText = StrSql
            Objcmd.CommandType = CommandType.Text
            Objcmd.ExecuteNonQuery()

            ' Only rows below id 2730 are changed. A row with id exactly 2730 matches neither this
            ' update nor the id > 2730 update above.
            StrSql = "Update MasterTreeCalNew Set TagWeitht = '-1' where ActualName in ('Capitalisation employee expenses','Capitalisation administration selling expenses') and id < 2730"
            ' Example: 'Capitalisation employee expenses' at id 2500 gets -1. The same label at id
            ' 2800 keeps whatever weight it already had, since no statement in this method sets
            ' it.
            Objcmd.CommandText = StrSql
            Objcmd.CommandType = CommandType.Text
            Objcmd.ExecuteNonQuery()

            StrSql = "Update MasterTree Set TagWeitht = '-1' where ActualName in ('Capitalisation employee expenses','Capitalisation administration selling expenses') and id < 2730"
            Objcmd.CommandText = StrSql
            Objcmd.CommandType = CommandType.Text
            Objcmd.ExecuteNonQuery()

            StrSql = "Update MasterTreeTemplate Set TagWeitht = '-1' where ActualName in ('Capitalisation employee expenses','Capitalisation administration selling expenses') and id < 2730"
            Objcmd.CommandText = StrSql
            Objcmd.CommandType = CommandType.Text
            Objcmd.ExecuteNonQuery()

            'master table entries State of india
            StrSql = "Update StateMas Set State = 'UTTARAKHAND' where Id = 35"
            ' Overwrites the State text of the row with Id 35 in StateMas. Other states are not
            ' touched.
            Objcmd.CommandText = StrSql
            Objcmd.CommandType = CommandType.Text
            Objcmd.ExecuteNonQuery()

            ' Only rows above id 3000 with this label are changed. Lower rows with the same label
            ' keep their weight.
            StrSql = "Update MasterTreeCalNew Set TagWeitht = '-1' where ActualName in ('Tax effect of prior period items') and id > 3000"
            ' Example: 'Tax effect of prior period items' at id 3050 gets -1, while the same label
            ' at id 2900 keeps its weight. Id 3000 itself is not matched.
            Objcmd.CommandText = StrSql
            Objcmd.CommandType = CommandType.Text
            Objcmd.ExecuteNonQuery()

            StrSql = "Update MasterTree Set TagWeitht = '-1' where ActualName in ('Tax effect of prior period items') and id > 3000"
            Objcmd.CommandText = StrSql
            Objcmd.CommandType = CommandType.Text
            Objcmd.ExecuteNonQuery()

            StrSql = "Update MasterTreeTemplate Set TagWeitht = '-1' where ActualName in ('Tax effect of prior period items') and id > 3000"
            Objcmd.CommandText = StrSql
            Objcmd.CommandType = CommandType.Text
            Objcmd.ExecuteNonQuery()

            ' This is reached only when every statement above has succeeded.
            objConnection.Close()
            ' Setting the variable to Nothing after a successful Close makes the Finally test
            ' false, so Close is not called a second time.
            objConnection = Nothing

        Catch ex As Exception
        Finally
            ' Runs on both paths. After an exception the variable is still set, and this Close
            ' releases the company file before the method returns.
            If objConnection IsNot Nothing Then objConnection.Close()

      
        End Try

    End Sub

    ''' <summary>
    ''' Runs one statement against Comp&lt;cid&gt;.mdb and then, when UpdateTemplate is False, the
    ''' same statement against Template.mdb. A failure on the company file means the template is not
    ''' updated. A failure on the template leaves the company change in place. Errors are not
    ''' reported to the caller.
    ''' </summary>
    Private Sub ExecuteSql(ByVal Strsql As String, ByVal dbRevisionNo As Double, ByVal cid As String, ByVal UpdateTemplate As Boolean)
        Try

            ' Built the same way as in UpdateDatabaseSingle, with cid already a string. For cid
            ' "7" the file is Comp7.mdb in the Database folder under the startup path.
            Dim strConnString As String = _
                "Provider=Microsoft.Jet.OLEDB.4.0;user id=admin;Jet OLEDB:Database Password=DB_PASSWORD_PLACEHOLDER" & ";" & _
               "Data Source=" & Application.StartupPath & "\Database\Comp" & cid.ToString & ".mdb"
            ' The connection object is local to the Try, so only the statements inside that block
            ' can close it.
            Dim objConnection As New OleDbConnection(strConnString)
            objConnection.Open()


            Dim objcmd As New OleDbCommand
            objcmd.Connection = objConnection

            'Now Execuate the sql query used for updating records.
            objcmd.CommandText = Strsql
            objcmd.CommandType = CommandType.Text
            ' Strsql runs exactly as given, with no parameters. The caller supplies the full text,
            ' and the same text is later sent unchanged to Template.mdb.
            objcmd.ExecuteNonQuery()

            ' The company file is closed before Template.mdb is opened, so the routine never holds
            ' both files open at once.
            objConnection.Close()
            objConnection = Nothing

            'now update template database also
            If UpdateTemplate = False Then

                ' Template.mdb has one fixed name, not one per company. Every call with
                ' UpdateTemplate False writes to that same file, whatever cid is.
                strConnString = _
                    "Provider=Microsoft.Jet.OLEDB.4.0;user id=admin;Jet OLEDB:Database Password=DB_PASSWORD_PLACEHOLDER" & ";" & _
                   "Data Source=" & Application.StartupPath & "\Database\Template.mdb"
                objConnection = New OleDbConnection(strConnString)
                objConnection.Open()


                ' A fresh command is made for the template connection. The old one stays tied to
                ' the closed company connection.
                objcmd = New OleDbCommand
                objcmd.Connection = objConnection

                'Now Execuate the sql query used for updating records.
                objcmd.CommandText = Strsql
                objcmd.CommandType = CommandType.Text
                ' Like the company statement, this one runs without a transaction, so it is
                ' committed as soon as it executes.
                objcmd.ExecuteNonQuery()

                objConnection.Close()
                objConnection = Nothing
            End If
        Catch ex As Exception

        End Try
    End Sub


    ''' <summary>
    ''' Adds the segment and guarantee items to MasterTreeCalNew, MasterTree and MasterTreeTemplate
    ''' when the row count of MasterTreeCalNew falls in the range checked below. cid picks the
    ''' company file, as in UpdateDatabaseSingle.
    ''' </summary>
    Private Sub FillMissingTupples(ByVal Strsql As String, ByVal dbRevisionNo As Double, ByVal cid As String, ByVal UpdateTemplate As Boolean)
        ' Declared outside the Try so that the Catch can roll back and the Finally can close, even
        ' after a throw partway through.
        Dim objConnection As OleDbConnection = Nothing
        ' Stays Nothing until the count test passes. The Catch uses that to decide whether there
        ' is anything to roll back, and the commit path sets it back to Nothing.
        Dim objTrans As OleDbTransaction = Nothing
        Try
            Dim strConnString As String = _
   "Provider=Microsoft.Jet.OLEDB.4.0;user id=admin;Jet OLEDB:Database Password=DB_PASSWORD_PLACEHOLDER" & ";" & _
  "Data Source=" & Application.StartupPath & "\Database\Comp" & cid.ToString & ".mdb"
            ' The adapter fills dt with a single row holding the count in its first column.
            Dim adp As OleDbDataAdapter
            ' This first DataTable is replaced by a new one before it is used.
            Dim dt As New DataTable

            objConnection = New OleDbConnection(strConnString)
            objConnection.Open()
            ' Count the rows of Master Tree
            adp = New OleDbDataAdapter("Select Count(*) from MasterTreeCalNew", objConnection)
            dt = New DataTable
            ' The connection is already open, so Fill leaves it open for the inserts below. Trace:
            ' a count of 4225 exits at the next test; 4226 passes both tests and inserts; 4231
            ' passes the first test, fails the second, and goes straight to Close. An Exit Sub
            ' still runs the Finally block.
            adp.Fill(dt)
            ' The row count of MasterTreeCalNew is used as the revision marker. At 4225 rows or
            ' fewer nothing is added. A count that Val cannot read as a number gives 0 and also
            ' leaves here.
            If Val(NullCheckString(dt.Rows(0).Item(0))) <= 4225 Then Exit Sub

            ' Rows are added only when the count is 4226 to 4230. Each pass adds five rows to
            ' MasterTreeCalNew, so a count of 4228 becomes 4233 and the next login skips this
            ' block. Only MasterTreeCalNew is counted; MasterTree and MasterTreeTemplate get their
            ' rows on the same test.
            If Val(NullCheckString(dt.Rows(0).Item(0))) < 4231 Then
                ' A new command for the inserts. The transaction begun next must be set on it,
                ' because ADO.NET refuses to run a command on a connection with a pending local
                ' transaction unless the command carries that transaction.
                Dim objcmd As New OleDbCommand
                objcmd.Connection = objConnection
                objTrans = objConnection.BeginTransaction()
                ' From here on every insert belongs to objTrans, so the fifteen inserts are kept
                ' or discarded together.
                objcmd.Transaction = objTrans
                ' Five rows per table: three under PatentID 3653 with TagOrder 4, 14 and 15, and
                ' two under PatentID 3799 with TagOrder 1 and 2. All five have TagWeitht '0' and
                ' Mandatory '0'.
                objcmd.CommandText = "insert into MasterTreeCalNew (PatentID,Name,TagOrder,TagWeitht,Extra3,DataType,PeriodType,Balance,ActualName,ItemType,Mandatory,NameSpace) values (3653,'RevenuesFromSegment',4,'0','SubItem','monetary','duration','credit','Revenues from segment','item','0','in-gaap')"
                ' Id is not in the column list, so each new row gets its Id from the table's own
                ' definition. No existing row with the same Name is looked for first, so the count
                ' test above is the only guard against adding the rows twice.
                objcmd.CommandType = CommandType.Text
                objcmd.ExecuteNonQuery()
                ' Balance is a single space, not an empty string, for this instant item and for
                ' the two string items below.
                objcmd.CommandText = "insert into MasterTreeCalNew (PatentID,Name,TagOrder,TagWeitht,Extra3,DataType,PeriodType,Balance,ActualName,ItemType,Mandatory,NameSpace) values (3653,'AssetsAttributableToSegment',14,'0','SubItem','monetary','instant',' ','Assets attributable to segment','item','0','in-gaap')"
                objcmd.CommandType = CommandType.Text
                objcmd.ExecuteNonQuery()
                ' This item is a duration item with balance debit, while RevenuesFromSegment above
                ' is credit. AssetsAttributableToSegment is the only instant item of the five.
                objcmd.CommandText = "insert into MasterTreeCalNew (PatentID,Name,TagOrder,TagWeitht,Extra3,DataType,PeriodType,Balance,ActualName,ItemType,Mandatory,NameSpace) values (3653,'AdditionsToNoncurrentAssetsAttributableToSegment',15,'0','SubItem','monetary','duration','debit','Additions to non-current assets attributable to segment','item','0','in-gaap')"
                objcmd.CommandType = CommandType.Text
                objcmd.ExecuteNonQuery()
                ' The first of the two guarantee rows under PatentID 3799, with TagOrder 1. It is
                ' a string item rather than a monetary one.
                objcmd.CommandText = "insert into MasterTreeCalNew (PatentID,Name,TagOrder,TagWeitht,Extra3,DataType,PeriodType,Balance,ActualName,ItemType,Mandatory,NameSpace) values (3799,'NameOfGuaranteedParty',1,'0','SubItem','string','duration',' ','Name of guaranteed party','item','0','in-gaap')"
                objcmd.CommandType = CommandType.Text
                objcmd.ExecuteNonQuery()
                ' This item uses the 'in-ca' namespace and the 'in-ca-types:CINNumber' data type;
                ' the other four use 'in-gaap'.
                objcmd.CommandText = "insert into MasterTreeCalNew (PatentID,Name,TagOrder,TagWeitht,Extra3,DataType,PeriodType,Balance,ActualName,ItemType,Mandatory,NameSpace) values (3799,'CINOfGuaranteedParty',2,'0','SubItem','in-ca-types:CINNumber','duration',' ','CIN of guaranteed party','item','0','in-ca')"
                objcmd.CommandType = CommandType.Text
                objcmd.ExecuteNonQuery()

                ' The same five rows with the same values go into MasterTree and then
                ' MasterTreeTemplate. An insert that throws stops all the inserts after it, and the
                ' rows already added in this pass are rolled back.
                objcmd.CommandText = "insert into MasterTree (PatentID,Name,TagOrder,TagWeitht,Extra3,DataType,PeriodType,Balance,ActualName,ItemType,Mandatory,NameSpace) values (3653,'RevenuesFromSegment',4,'0','SubItem','monetary','duration','credit','Revenues from segment','item','0','in-gaap')"
                ' The MasterTree inserts repeat the MasterTreeCalNew column list and values
                ' exactly. A change to one insert must be copied to its two twins to keep the
                ' tables alike.
                objcmd.CommandType = CommandType.Text
                objcmd.ExecuteNonQuery()
                objcmd.CommandText = "insert into MasterTree (PatentID,Name,TagOrder,TagWeitht,Extra3,DataType,PeriodType,Balance,ActualName,ItemType,Mandatory,NameSpace) values (3653,'AssetsAttributableToSegment',14,'0','SubItem','monetary','instant',' ','Assets attributable to segment','item','0','in-gaap')"
                objcmd.CommandType = CommandType.Text
                objcmd.ExecuteNonQuery()
                objcmd.CommandText = "insert into MasterTree (PatentID,Name,TagOrder,TagWeitht,Extra3,DataType,PeriodType,Balance,ActualName,ItemType,Mandatory,NameSpace) values (3653,'AdditionsToNoncurrentAssetsAttributableToSegment',15,'0','SubItem','monetary','duration','debit','Additions to non-current assets attributable to segment','item','0','in-gaap')"
                objcmd.CommandType = CommandType.Text
                objcmd.ExecuteNonQuery()
                objcmd.CommandText = "insert into MasterTree (PatentID,Name,TagOrder,TagWeitht,Extra3,DataType,PeriodType,Balance,ActualName,ItemType,Mandatory,NameSpace) values (3799,'NameOfGuaranteedParty',1,'0','SubItem','string','duration',' ','Name of guaranteed party','item','0','in-gaap')"
                objcmd.CommandType = CommandType.Text
                objcmd.ExecuteNonQuery()
                objcmd.CommandText = "insert into MasterTree (PatentID,Name,TagOrder,TagWeitht,Extra3,DataType,PeriodType,Balance,ActualName,ItemType,Mandatory,NameSpace) values (3799,'CINOfGuaranteedParty',2,'0','SubItem','in-ca-types:CINNumber','duration',' ','CIN of guaranteed party','item','0','in-ca')"
                objcmd.CommandType = CommandType.Text
                objcmd.ExecuteNonQuery()

                ' These rows go into the MasterTreeTemplate table inside the company file, not
                ' into Template.mdb. This routine opens only the company file.
                objcmd.CommandText = "insert into MasterTreeTemplate (PatentID,Name,TagOrder,TagWeitht,Extra3,DataType,PeriodType,Balance,ActualName,ItemType,Mandatory,NameSpace) values (3653,'RevenuesFromSegment',4,'0','SubItem','monetary','duration','credit','Revenues from segment','item','0','in-gaap')"
                objcmd.CommandType = CommandType.Text
                objcmd.ExecuteNonQuery()
                objcmd.CommandText = "insert into MasterTreeTemplate (PatentID,Name,TagOrder,TagWeitht,Extra3,DataType,PeriodType,Balance,ActualName,ItemType,Mandatory,NameSpace) values (3653,'AssetsAttributableToSegment',14,'0','SubItem','monetary','instant',' ','Assets attributable to segment','item','0','in-gaap')"
                objcmd.CommandType = CommandType.Text
                objcmd.ExecuteNonQuery()
                objcmd.CommandText = "insert into MasterTreeTemplate (PatentID,Name,TagOrder,TagWeitht,Extra3,DataType,PeriodType,Balance,ActualName,ItemType,Mandatory,NameSpace) values (3653,'AdditionsToNoncurrentAssetsAttributableToSegment',15,'0','SubItem','monetary','duration','debit','Additions to non-current assets attributable to segment','item','0','in-gaap')"
                objcmd.CommandType = CommandType.Text
                objcmd.ExecuteNonQuery()
                objcmd.CommandText = "insert into MasterTreeTemplate (PatentID,Name,TagOrder,TagWeitht,Extra3,DataType,PeriodType,Balance,ActualName,ItemType,Mandatory,NameSpace) values (3799,'NameOfGuaranteedParty',1,'0','SubItem','string','duration',' ','Name of guaranteed party','item','0','in-gaap')"
                objcmd.CommandType = CommandType.Text
                objcmd.ExecuteNonQuery()
                objcmd.CommandText = "insert into MasterTreeTemplate (PatentID,Name,TagOrder,TagWeitht,Extra3,DataType,PeriodType,Balance,ActualName,ItemType,Mandatory,NameSpace) values (3799,'CINOfGuaranteedParty',2,'0','SubItem','in-ca-types:CINNumber','duration',' ','CIN of guaranteed party','item','0','in-ca')"
                objcmd.CommandType = CommandType.Text
                objcmd.ExecuteNonQuery()

                ' Commit makes all fifteen rows permanent together. Only after this does the next
                ' login see a MasterTreeCalNew count above 4230 and skip the inserts.
                objTrans.Commit()
                ' Clearing objTrans after Commit means a throw from the Close below does not lead
                ' the Catch to call Rollback on a transaction that is already committed.
                objTrans = Nothing
            End If

            ' Reached after a commit, and also when the count is 4231 or more, for example 4233
            ' after an earlier pass. In that second case nothing was written.
            objConnection.Close()
            objConnection = Nothing
            dt = Nothing
        Catch ex As Exception
            ' objTrans is set only between BeginTransaction and the line after Commit. A Rollback
            ' is therefore tried only for a pass whose inserts were begun but not committed.
            If objTrans IsNot Nothing Then
                Try
                    ' The Rollback has its own empty Try so that a failure while rolling back does
                    ' not escape the Catch. The Finally block still runs afterwards.
                    objTrans.Rollback()
                Catch
                End Try
            End If
        Finally
            ' Closes the connection after the early Exit Sub and after an exception. On the normal
            ' path objConnection is already Nothing, so nothing happens here.
            If objConnection IsNot Nothing Then objConnection.Close()

        End Try
       
    End Sub
End Module
