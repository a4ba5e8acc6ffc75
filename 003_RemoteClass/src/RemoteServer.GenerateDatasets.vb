' Loads groups of tables into DataSets for a remoted server object, reading from two OLE DB
' sources per call: a default database whose connection string GetDefaultDatabaseConnString
' derives from NewConstr, and a per-company connection already cached in GlobalVar.ht_Con under
' NewConstr. Each public method follows the same path: look up the cached connection, bail out
' with "NoConnectionAvailable" if it is absent, run a fixed series of Select statements through
' one reused OleDbDataAdapter, and hand back whatever tables were filled. Failures are reported
' through the ByRef err string rather than thrown, so callers must check err as well as the return
' value. Because the class derives from MarshalByRefObject, callers in another application domain
' reach these methods through a proxy.
Imports System.Data.OleDb
Imports Microsoft.VisualBasic
Imports System.Runtime.InteropServices
Imports System.Runtime.Remoting.Lifetime
Imports System.Globalization
Imports Ionic.Zip

Partial Public Class RemoteServer
    Inherits MarshalByRefObject
    Implements IDisposable

#Region "Get Datasets"
    ''' <summary>
    ''' Builds the same table set as GetGenerateDataSet2017, then compresses it with
    ''' WebControlCS.DataSetCodec.CompressDataSet and returns the bytes. Three outcomes are
    ''' possible: Nothing with err "NoConnectionAvailable" when no cached connection exists, bytes
    ''' with err set when a query failed part way, and Nothing with err still "" when only the
    ''' compression step threw.
    ''' </summary>
    Public Function GetGenerateData2017(ByVal NewConstr As String, ByRef err As String) As Byte()

        WriteLog("GetGenerateData started....")

        Dim Conn As OleDbConnection = Nothing
        ' The cached company connection is looked up by the exact connection string the caller
        ' passed, so any difference in spelling or spacing from the string used to cache it counts
        ' as no connection.
        If Not GlobalVar.ht_Con(NewConstr) Is Nothing Then
            Conn = DirectCast(GlobalVar.ht_Con(NewConstr), OleDbConnection)
        Else
            err = "NoConnectionAvailable"
            Return Nothing
        End If

        ' err is cleared only after the lookup succeeds, so on the early return it holds the fixed
        ' code and on every later path it is either "" or an exception message.
        err = ""

        Dim MyDataAdapter As OleDbDataAdapter
        Dim LocalDataSet As New DataSet

        Try
            If LocalDataSet Is Nothing Then
                LocalDataSet = New DataSet
            End If

            ' The default database connection is built fresh here and never opened explicitly;
            ' each Fill opens a closed connection and closes it again, so every query below pays
            ' its own open and close.
            Dim DefaultDatabaseConnString As String = GetDefaultDatabaseConnString(NewConstr)
            Dim DefaultDatabase As OleDbConnection = New OleDbConnection(DefaultDatabaseConnString)

            MyDataAdapter = New OleDbDataAdapter("", DefaultDatabase)

            ' The source tables are renamed on the way in: Presentation lands in the DataSet as
            ' "PresentationNew" and, a few lines down, PresentationOld lands as "Presentation", so
            ' consumers must look them up by these DataSet names, not the database names.
            MyDataAdapter.SelectCommand.CommandText = "Select * from Presentation"
            MyDataAdapter.Fill(LocalDataSet, "PresentationNew")

            MyDataAdapter.SelectCommand.CommandText = "Select * from Calculation"
            MyDataAdapter.Fill(LocalDataSet, "Calculation")

            MyDataAdapter.SelectCommand.CommandText = "Select * from CustomCal"
            MyDataAdapter.Fill(LocalDataSet, "CustomCal")

            MyDataAdapter.SelectCommand.CommandText = "Select * from PresentationOld"
            MyDataAdapter.Fill(LocalDataSet, "Presentation")

            ' Only rows with DelFlag exactly 0 are taken; rows where DelFlag is NULL fail the
            ' comparison and are left out as well.
            MyDataAdapter.SelectCommand.CommandText = "Select * from LinkTable where DelFlag = 0"
            MyDataAdapter.Fill(LocalDataSet, "LinkTable")

            MyDataAdapter.SelectCommand.CommandText = "Select * from LabelMaster"
            MyDataAdapter.Fill(LocalDataSet, "LabelMaster")

            MyDataAdapter.SelectCommand.CommandText = "select * from Schedules"
            MyDataAdapter.Fill(LocalDataSet, "Schedules")

            MyDataAdapter.SelectCommand.CommandText = "select * from Mandatory"
            MyDataAdapter.Fill(LocalDataSet, "Mandatory")

            MyDataAdapter.SelectCommand.CommandText = "select * from NotAllTag"
            MyDataAdapter.Fill(LocalDataSet, "NotAllTag")

            ' From here on queries run against the cached company connection. Each one sets
            ' CommandText first, then passes the adapter to MakeQueryForComp, then fills, so
            ' whatever MakeQueryForComp does to the command applies to that query; resetting
            ' CommandText for the next table overwrites it, which is why the call is repeated
            ' before every Fill.
            MyDataAdapter = New OleDbDataAdapter("", Conn)
            MyDataAdapter.SelectCommand.CommandText = "Select * from FootNotes where DelFlag = 0"
            MakeQueryForComp(NewConstr, MyDataAdapter)
            MyDataAdapter.Fill(LocalDataSet, "FootNotes")

            MyDataAdapter.SelectCommand.CommandText = "Select * from NewNotesTagging"
            MakeQueryForComp(NewConstr, MyDataAdapter)
            MyDataAdapter.Fill(LocalDataSet, "NewNotesTagging")

            MyDataAdapter.SelectCommand.CommandText = "select * from AutoFill"
            MakeQueryForComp(NewConstr, MyDataAdapter)
            MyDataAdapter.Fill(LocalDataSet, "AutoFill")

            MyDataAdapter.SelectCommand.CommandText = "select * from DetailsOfShareCapital"
            MakeQueryForComp(NewConstr, MyDataAdapter)
            MyDataAdapter.Fill(LocalDataSet, "DetailsOfShareCapital")

            MyDataAdapter.SelectCommand.CommandText = "select * from TypedData"
            MakeQueryForComp(NewConstr, MyDataAdapter)
            MyDataAdapter.Fill(LocalDataSet, "TypedData")

            MyDataAdapter.SelectCommand.CommandText = "select * from TangibleAssets"
            MakeQueryForComp(NewConstr, MyDataAdapter)
            MyDataAdapter.Fill(LocalDataSet, "TangibleAssets")

            MyDataAdapter.SelectCommand.CommandText = "select * from InTangibleAssets"
            MakeQueryForComp(NewConstr, MyDataAdapter)
            MyDataAdapter.Fill(LocalDataSet, "InTangibleAssets")

            MyDataAdapter.SelectCommand.CommandText = "select * from DirectorMas"
            MakeQueryForComp(NewConstr, MyDataAdapter)
            MyDataAdapter.Fill(LocalDataSet, "DirectorMas")

            MyDataAdapter.SelectCommand.CommandText = "select * from ParticularsNew"
            MakeQueryForComp(NewConstr, MyDataAdapter)
            MyDataAdapter.Fill(LocalDataSet, "ParticularsNew")

        Catch ex As Exception
            ' Tables are filled one by one, so when a query throws, the tables filled before it
            ' stay in LocalDataSet and the rest are missing; the message is kept in err and
            ' execution still continues to compression.
            err = ex.Message
            WriteLog("GetGenerateData 2017 : " & err)
        End Try

        Try
            ' This runs even after a query failure, so the caller can receive a compressed but
            ' partial DataSet together with a non-empty err.
            Return WebControlCS.DataSetCodec.CompressDataSet(LocalDataSet)
        Catch ex As Exception
            ' A compression failure is only logged; err is not touched, so it can still read ""
            ' while the return value is Nothing.
            WriteLog("GetGenerateData 2017 Compress : " & ex.Message)
            Return Nothing
        End Try

    End Function

    ''' <summary>
    ''' Loads the company's TagData and TrialElement rows for one year, both from the cached
    ''' connection and both routed through MakeQueryForComp. Unlike the generate methods, nothing is
    ''' read from the default database and nothing is logged on failure.
    ''' </summary>
    Public Function GetImportData(ByVal NewConstr As String, ByVal yyyy As String, ByRef err As String) As DataSet

        Dim Conn As OleDbConnection = Nothing
        If Not GlobalVar.ht_Con(NewConstr) Is Nothing Then
            Conn = DirectCast(GlobalVar.ht_Con(NewConstr), OleDbConnection)
        Else
            err = "NoConnectionAvailable"
            Return Nothing
        End If

        err = ""

        Dim MyDataAdapter As OleDbDataAdapter
        Dim LocalDataSet As New DataSet

        Try
            If LocalDataSet Is Nothing Then
                LocalDataSet = New DataSet
            End If

            MyDataAdapter = New OleDbDataAdapter("", Conn)
            ' The year is forced through Val before being spliced into the SQL, so only a number
            ' reaches the query: "2017abc" becomes 2017, an empty or non-numeric string becomes 0
            ' and yields Yyear = 0, and "2017.5" stays 2017.5. InvariantCulture keeps the decimal
            ' point as "." whatever the server's regional settings. The extra amount1 column is
            ' the provider's Val applied to the amount column, giving a numeric copy next to the
            ' original.
            MyDataAdapter.SelectCommand.CommandText = "Select *, val(amount) as amount1 from TagData where Yyear = " & Val(yyyy).ToString(CultureInfo.InvariantCulture)
            MakeQueryForComp(NewConstr, MyDataAdapter)
            MyDataAdapter.Fill(LocalDataSet, "TagData")

            ' AccountName1 is computed by IIf in the query: it equals AccountName when Flag_T2 is
            ' the same name, empty or NULL, and otherwise appends Flag_T2 in brackets, so
            ' AccountName "Cash" with Flag_T2 "Bank" gives "Cash (Bank)", while Flag_T2 "Cash"
            ' gives just "Cash".
            MyDataAdapter.SelectCommand.CommandText = "Select * ,iif(AccountName=Flag_T2 or Flag_T2='' or Flag_T2 is null , AccountName , AccountName + ' (' + Flag_T2 + ')') as AccountName1 from TrialElement where Yyear = " & Val(yyyy).ToString(CultureInfo.InvariantCulture)
            MakeQueryForComp(NewConstr, MyDataAdapter)
            MyDataAdapter.Fill(LocalDataSet, "TrialElement")
        Catch ex As Exception
            ' A failure in the TagData query leaves an empty DataSet and also skips TrialElement;
            ' a failure in TrialElement still returns the TagData table.
            err = ex.Message
        End Try


        Return LocalDataSet

    End Function

    ''' <summary>
    ''' Builds the table set used for spreadsheet work: five tables from the default database, then
    ''' fourteen from the company connection, each of the latter passed through MakeQueryForComp.
    ''' Returns Nothing only when no cached connection exists; otherwise returns the DataSet,
    ''' partial if a query threw, with the message in err.
    ''' </summary>
    Public Function GetExcelDataSet(ByVal NewConstr As String, ByRef err As String) As DataSet

        Dim Conn As OleDbConnection = Nothing
        If Not GlobalVar.ht_Con(NewConstr) Is Nothing Then
            Conn = DirectCast(GlobalVar.ht_Con(NewConstr), OleDbConnection)
        Else
            err = "NoConnectionAvailable"
            Return Nothing
        End If

        err = ""

        Dim MyDataAdapter As OleDbDataAdapter
        Dim LocalDataSet As New DataSet

        Try
            If LocalDataSet Is Nothing Then
                LocalDataSet = New DataSet
            End If

            Dim DefaultDatabaseConnString As String = GetDefaultDatabaseConnString(NewConstr)
            Dim DefaultDatabase As OleDbConnection = New OleDbConnection(DefaultDatabaseConnString)

            MyDataAdapter = New OleDbDataAdapter("", DefaultDatabase)

            ' Here Presentation keeps its own name in the DataSet, unlike the generate methods,
            ' where the name "Presentation" holds PresentationOld rows instead.
            MyDataAdapter.SelectCommand.CommandText = "Select * from Presentation"
            MyDataAdapter.Fill(LocalDataSet, "Presentation")

            MyDataAdapter.SelectCommand.CommandText = "Select * from AutoTag"
            MyDataAdapter.Fill(LocalDataSet, "AutoTag")

            MyDataAdapter.SelectCommand.CommandText = "Select * from Calculation"
            MyDataAdapter.Fill(LocalDataSet, "Calculation")

            MyDataAdapter.SelectCommand.CommandText = "Select * from CustomCal"
            MyDataAdapter.Fill(LocalDataSet, "CustomCal")

            MyDataAdapter.SelectCommand.CommandText = "Select * from VTags"
            MyDataAdapter.Fill(LocalDataSet, "VTags")

            ' The adapter is replaced so later queries use the company connection; LinkTable,
            ' LabelMaster and Schedules below therefore come from the company data here, whereas
            ' the generate methods read them from the default database.
            MyDataAdapter = New OleDbDataAdapter("", Conn)
            MyDataAdapter.SelectCommand.CommandText = "Select * from FootNotes where DelFlag = 0"
            MakeQueryForComp(NewConstr, MyDataAdapter)
            MyDataAdapter.Fill(LocalDataSet, "FootNotes")


            MyDataAdapter.SelectCommand.CommandText = "Select * from LinkTable where DelFlag = 0"
            MakeQueryForComp(NewConstr, MyDataAdapter)
            MyDataAdapter.Fill(LocalDataSet, "LinkTable")

            MyDataAdapter.SelectCommand.CommandText = "Select * from LabelMaster"
            MakeQueryForComp(NewConstr, MyDataAdapter)
            MyDataAdapter.Fill(LocalDataSet, "LabelMaster")

            MyDataAdapter.SelectCommand.CommandText = "Select * from NewNotesTagging"
            MakeQueryForComp(NewConstr, MyDataAdapter)
            MyDataAdapter.Fill(LocalDataSet, "NewNotesTagging")


            MyDataAdapter.SelectCommand.CommandText = "Select * from DesignTable"
            MakeQueryForComp(NewConstr, MyDataAdapter)
            MyDataAdapter.Fill(LocalDataSet, "DesignTable")

            ' LinkSchedule is filtered with DelFlag=0 just as FootNotes and LinkTable are, so NULL
            ' flags are excluded too.
            MyDataAdapter.SelectCommand.CommandText = "Select * from LinkSchedule where DelFlag=0"
            MakeQueryForComp(NewConstr, MyDataAdapter)
            MyDataAdapter.Fill(LocalDataSet, "LinkSchedule")

            MyDataAdapter.SelectCommand.CommandText = "select * from AutoFill"
            MakeQueryForComp(NewConstr, MyDataAdapter)
            MyDataAdapter.Fill(LocalDataSet, "AutoFill")

            MyDataAdapter.SelectCommand.CommandText = "select * from Schedules"
            MakeQueryForComp(NewConstr, MyDataAdapter)
            MyDataAdapter.Fill(LocalDataSet, "Schedules")

            MyDataAdapter.SelectCommand.CommandText = "select * from DetailsOfShareCapital"
            MakeQueryForComp(NewConstr, MyDataAdapter)
            MyDataAdapter.Fill(LocalDataSet, "DetailsOfShareCapital")

            MyDataAdapter.SelectCommand.CommandText = "select * from TypedData"
            MakeQueryForComp(NewConstr, MyDataAdapter)
            MyDataAdapter.Fill(LocalDataSet, "TypedData")

            MyDataAdapter.SelectCommand.CommandText = "select * from TangibleAssets"
            MakeQueryForComp(NewConstr, MyDataAdapter)
            MyDataAdapter.Fill(LocalDataSet, "TangibleAssets")

            MyDataAdapter.SelectCommand.CommandText = "select * from InTangibleAssets"
            MakeQueryForComp(NewConstr, MyDataAdapter)
            MyDataAdapter.Fill(LocalDataSet, "InTangibleAssets")

            MyDataAdapter.SelectCommand.CommandText = "select * from NoteAllTags"
            MakeQueryForComp(NewConstr, MyDataAdapter)
            MyDataAdapter.Fill(LocalDataSet, "NoteAllTags")

            ' AxisDetail is a second copy of Presentation restricted to rows whose ItemType is
            ' 'xbrldt:dimensionItem', and it is read from the company connection, not from the
            ' default database that supplied the full Presentation table above.
            MyDataAdapter.SelectCommand.CommandText = "select * from Presentation where ItemType='xbrldt:dimensionItem'"
            MakeQueryForComp(NewConstr, MyDataAdapter)
            MyDataAdapter.Fill(LocalDataSet, "AxisDetail")

        Catch ex As Exception
            ' Any query failure stops the remaining fills and returns what was loaded so far; no
            ' log entry is written in this method.
            err = ex.Message
        End Try

        Return LocalDataSet

    End Function

    ''' <summary>
    ''' Loads the presentation, calculation and validation tables from the default database plus
    ''' definition, typed and tag data from the company connection, none of them routed through
    ''' MakeQueryForComp. An outer Try catches anything the inner one does not and returns Nothing
    ''' after logging, without writing to err.
    ''' </summary>
    Public Function GetTablesDataSet_Reo_Global(ByVal NewConstr As String, ByRef err As String) As DataSet
        Try
            Dim Conn As OleDbConnection = Nothing
            If Not GlobalVar.ht_Con(NewConstr) Is Nothing Then
                Conn = DirectCast(GlobalVar.ht_Con(NewConstr), OleDbConnection)
            Else
                err = "NoConnectionAvailable"
                Return Nothing
            End If

            err = ""

            Dim MyDataAdapter As OleDbDataAdapter
            Dim LocalDataSet As New DataSet

            Try

                If LocalDataSet Is Nothing Then
                    LocalDataSet = New DataSet
                End If

                Dim DefaultDatabaseConnString As String = GetDefaultDatabaseConnString(NewConstr)
                Dim DefaultDatabase As OleDbConnection = New OleDbConnection(DefaultDatabaseConnString)
                MyDataAdapter = New OleDbDataAdapter("", DefaultDatabase)
                MyDataAdapter.SelectCommand.CommandText = "Select * from presentationOld"

                ' presentationOld is stored under the DataSet name "Table", the same name
                ' GetTablesDataSet uses, so both methods' consumers read it from Tables("Table").
                MyDataAdapter.Fill(LocalDataSet, "Table")

                MyDataAdapter.SelectCommand.CommandText = "Select * from Calculation"
                MyDataAdapter.Fill(LocalDataSet, "Calculation")

                MyDataAdapter.SelectCommand.CommandText = "Select * from CustomCal2"
                MyDataAdapter.Fill(LocalDataSet, "CustomCal2")

                ' NotAllTag rows are stored as "NoteALLTags"; the generate methods keep the source
                ' name NotAllTag.
                MyDataAdapter.SelectCommand.CommandText = "Select * from NotAllTag"
                MyDataAdapter.Fill(LocalDataSet, "NoteALLTags")

                MyDataAdapter.SelectCommand.CommandText = "Select * from CustomCal"
                MyDataAdapter.Fill(LocalDataSet, "CustomCal")

                Try
                    ' The year is taken from the connection string itself: split on backslashes,
                    ' take the second-to-last segment, trim it, and read four characters from
                    ' index 9. With "Data Source=C:\Data\ABCDEFGHI2018\books.mdb" the segment is
                    ' "ABCDEFGHI2018", the four characters are "2018", and 2018 > 2016 adds
                    ' LinkWhetherTable.
                    Dim sd() As String = NewConstr.Split("\"c)
                    ' If the segment is shorter than 13 characters or the string has no backslash,
                    ' Substring or the index throws; the empty Catch swallows it, which also skips
                    ' ValidationTable and LinkTable, since they sit in the same Try block.
                    If Val(sd(sd.Length - 2).Trim.Substring(9, 4)) > 2016 Then
                        MyDataAdapter.SelectCommand.CommandText = "Select * from LinkWhetherTable where Flag1=1"
                        MyDataAdapter.Fill(LocalDataSet, "LinkWhetherTable")
                    End If
                    MyDataAdapter.SelectCommand.CommandText = "Select * from ValidationTable where Flag1=1"
                    MyDataAdapter.Fill(LocalDataSet, "ValidationTable")

                    ' This LinkTable takes rows with DelFlag=2, a different set from the DelFlag =
                    ' 0 rows loaded under the same DataSet name by the generate and Excel methods.
                    MyDataAdapter.SelectCommand.CommandText = "Select * from LinkTable where DelFlag=2"
                    MyDataAdapter.Fill(LocalDataSet, "LinkTable")
                Catch ex As Exception

                End Try

                ' From here the cached company connection is used; no MakeQueryForComp call is
                ' made, so these statements run exactly as written.
                MyDataAdapter = New OleDbDataAdapter("", Conn)
                MyDataAdapter.SelectCommand.CommandText = "Select * from DefinitionMasterNew"
                MyDataAdapter.Fill(LocalDataSet, "DefinitionMasterNew")

                MyDataAdapter.SelectCommand.CommandText = "Select * from TypedData"
                MyDataAdapter.Fill(LocalDataSet, "TypedData")

                ' TagData is read unfiltered here, which is the only table this method adds beyond
                ' GetTablesDataSet.
                MyDataAdapter.SelectCommand.CommandText = "Select * from TagData"
                MyDataAdapter.Fill(LocalDataSet, "TagData")

            Catch ex As Exception
                ' An error in the default-database queries or the company queries ends up here:
                ' err is set, the failure is logged, and the partial DataSet is still returned.
                err = ex.Message
                WriteLog("Get DataSet Reo Global : " & err)
            End Try


            Return LocalDataSet
        Catch ex As Exception
            ' Reached only for exceptions outside the inner Try; err keeps whatever value it had,
            ' and the method falls through to return Nothing.
            WriteLog("GetTablesDataSet Reo Global : " & ex.Message)
        End Try
        Return Nothing
    End Function

    ''' <summary>
    ''' Same sequence as GetTablesDataSet_Reo_Global without the year-dependent block and without
    ''' TagData: five default-database tables, then DefinitionMasterNew and TypedData from the
    ''' company connection, with no MakeQueryForComp calls.
    ''' </summary>
    Public Function GetTablesDataSet(ByVal NewConstr As String, ByRef err As String) As DataSet
        Try
            Dim Conn As OleDbConnection = Nothing
            If Not GlobalVar.ht_Con(NewConstr) Is Nothing Then
                Conn = DirectCast(GlobalVar.ht_Con(NewConstr), OleDbConnection)
            Else
                err = "NoConnectionAvailable"
                Return Nothing
            End If

            err = ""
            Dim LocalDataSet As New DataSet
            Try
                If LocalDataSet Is Nothing Then
                    LocalDataSet = New DataSet
                End If

                ' A failure in GetDefaultDatabaseConnString or any query is caught by the inner
                ' Try, so the caller gets a DataSet with err set rather than Nothing.
                Dim DefaultDatabaseConnString As String = GetDefaultDatabaseConnString(NewConstr)
                Dim DefaultDatabase As OleDbConnection = New OleDbConnection(DefaultDatabaseConnString)
                Dim MyDataAdapter As OleDbDataAdapter
                MyDataAdapter = New OleDbDataAdapter("", DefaultDatabase)
                MyDataAdapter.SelectCommand.CommandText = "Select * from presentationOld"

                MyDataAdapter.Fill(LocalDataSet, "Table")

                MyDataAdapter.SelectCommand.CommandText = "Select * from Calculation"
                MyDataAdapter.Fill(LocalDataSet, "Calculation")

                MyDataAdapter.SelectCommand.CommandText = "Select * from CustomCal2"
                MyDataAdapter.Fill(LocalDataSet, "CustomCal2")

                MyDataAdapter.SelectCommand.CommandText = "Select * from NotAllTag"
                MyDataAdapter.Fill(LocalDataSet, "NoteALLTags")

                MyDataAdapter.SelectCommand.CommandText = "Select * from CustomCal"
                MyDataAdapter.Fill(LocalDataSet, "CustomCal")

                MyDataAdapter = New OleDbDataAdapter("", Conn)
                MyDataAdapter.SelectCommand.CommandText = "Select * from DefinitionMasterNew"
                MyDataAdapter.Fill(LocalDataSet, "DefinitionMasterNew")

                MyDataAdapter.SelectCommand.CommandText = "Select * from TypedData"
                MyDataAdapter.Fill(LocalDataSet, "TypedData")

            Catch ex As Exception
                err = ex.Message
                WriteLog("Get DataSet Reo : " & err)
            End Try


            Return LocalDataSet
        Catch ex As Exception
            WriteLog("GetTablesDataSet Reo : " & ex.Message)
        End Try
        Return Nothing
    End Function

    ''' <summary>
    ''' Lists the distinct ParentElementName values in TagData and TypedData that begin with DocId,
    ''' plus the whole AutoFill table, all from the company connection and without MakeQueryForComp.
    ''' </summary>
    Public Function GetDocDataSet(ByVal DocId As String, ByVal NewConstr As String, ByRef err As String) As DataSet

        Dim Conn As OleDbConnection = Nothing
        If Not GlobalVar.ht_Con(NewConstr) Is Nothing Then
            Conn = DirectCast(GlobalVar.ht_Con(NewConstr), OleDbConnection)
        Else
            err = "NoConnectionAvailable"
            Return Nothing
        End If

        err = ""

        Dim MyDataAdapter As OleDbDataAdapter
        Dim LocalDataSet As New DataSet

        Try
            If LocalDataSet Is Nothing Then
                LocalDataSet = New DataSet
            End If


            MyDataAdapter = New OleDbDataAdapter("", Conn)
            ' Only single quotes in DocId are doubled, so an input like "A'B" becomes 'A''B' and
            ' the literal stays closed; the pattern appends "_%" to DocId, so the match depends on
            ' how the provider treats those wildcard characters, and any wildcard characters
            ' inside DocId act on the match as well.
            MyDataAdapter.SelectCommand.CommandText = "select Distinct ParentElementName from TagData where ParentElementName like '" & Replace(DocId, "'", "''") & "_%'"
            MyDataAdapter.Fill(LocalDataSet, "TagData")

            MyDataAdapter.SelectCommand.CommandText = "select Distinct ParentElementName from TypedData where ParentElementName like '" & Replace(DocId, "'", "''") & "_%'"
            MyDataAdapter.Fill(LocalDataSet, "TypedData")

            ' AutoFill is loaded in full, not filtered by DocId.
            MyDataAdapter.SelectCommand.CommandText = "select * from AutoFill"
            MyDataAdapter.Fill(LocalDataSet, "AutoFill")

        Catch ex As Exception
            err = ex.Message
        End Try

        Return LocalDataSet

    End Function

    ''' <summary>
    ''' Returns the distinct non-empty table names from TagData (tbname) and role names from
    ''' TypedData (RoleName), one column each, from the company connection.
    ''' </summary>
    Public Function GetTableNameDataSet(ByVal NewConstr As String, ByRef err As String) As DataSet

        Dim Conn As OleDbConnection = Nothing
        If Not GlobalVar.ht_Con(NewConstr) Is Nothing Then
            Conn = DirectCast(GlobalVar.ht_Con(NewConstr), OleDbConnection)
        Else
            err = "NoConnectionAvailable"
            Return Nothing
        End If

        err = ""

        Dim MyDataAdapter As OleDbDataAdapter
        Dim LocalDataSet As New DataSet

        Try
            If LocalDataSet Is Nothing Then
                LocalDataSet = New DataSet
            End If


            MyDataAdapter = New OleDbDataAdapter("", Conn)
            ' The <>'' test drops empty names, and NULL names are dropped too because a comparison
            ' with NULL is never true.
            MyDataAdapter.SelectCommand.CommandText = "Select distinct tbname from TagData where tbname<>''"
            MyDataAdapter.Fill(LocalDataSet, "TagData")

            MyDataAdapter.SelectCommand.CommandText = "Select distinct RoleName from TypedData where RoleName<>''"
            MyDataAdapter.Fill(LocalDataSet, "TypedData")

        Catch ex As Exception
            err = ex.Message
        End Try

        Return LocalDataSet

    End Function

    ''' <summary>
    ''' Loads presentation and calculation settings from the default database, Nature only when the
    ''' connection string encodes a year after 2016, and definitions plus element names from the
    ''' company connection.
    ''' </summary>
    Public Function GetTablesSetting(ByVal NewConstr As String, ByRef err As String) As DataSet
        Dim Conn As OleDbConnection = Nothing
        If Not GlobalVar.ht_Con(NewConstr) Is Nothing Then
            Conn = DirectCast(GlobalVar.ht_Con(NewConstr), OleDbConnection)
        Else
            err = "NoConnectionAvailable"
            Return Nothing
        End If

        err = ""

        Dim MyDataAdapter As OleDbDataAdapter
        Dim LocalDataSet As New DataSet

        Try
            If LocalDataSet Is Nothing Then
                LocalDataSet = New DataSet
            End If

            Dim DefaultDatabaseConnString As String = GetDefaultDatabaseConnString(NewConstr)
            Dim DefaultDatabase As OleDbConnection = New OleDbConnection(DefaultDatabaseConnString)
            MyDataAdapter = New OleDbDataAdapter("", DefaultDatabase)
            MyDataAdapter.SelectCommand.CommandText = "Select * from presentationOld"
            ' presentationOld is stored as lowercase "presentation"; DataSet table lookups ignore
            ' case when only one table matches, so Tables("Presentation") still finds it.
            MyDataAdapter.Fill(LocalDataSet, "presentation")

            MyDataAdapter.SelectCommand.CommandText = "select * from calculation"
            MyDataAdapter.Fill(LocalDataSet, "calculation")

            ' Uses the same year extraction as GetTablesDataSet_Reo_Global, but here only Nature
            ' sits inside the guarded block, so a malformed path skips Nature and nothing else.
            Try
                Dim sd() As String = NewConstr.Split("\"c)
                If Val(sd(sd.Length - 2).Trim.Substring(9, 4)) > 2016 Then
                    MyDataAdapter.SelectCommand.CommandText = "Select * from Nature"
                    MyDataAdapter.Fill(LocalDataSet, "Nature")
                End If
            Catch ex As Exception
            End Try

            MyDataAdapter = New OleDbDataAdapter("", Conn)
            MyDataAdapter.SelectCommand.CommandText = "Select * from DefinitionMasterNew"
            MyDataAdapter.Fill(LocalDataSet, "DefinitionMasterNew")

            ' Only the ElementName column is fetched, giving a list of element names rather than
            ' full tag rows.
            MyDataAdapter.SelectCommand.CommandText = "Select ElementName from TagData"
            MyDataAdapter.Fill(LocalDataSet, "TagData")

        Catch ex As Exception
            err = ex.Message
        End Try


        Return LocalDataSet
    End Function

    ''' <summary>
    ''' Same tables and DataSet names as GetGenerateDataSet2017 except that NotAllTag is not loaded;
    ''' the DataSet is returned uncompressed, and query failures are reported only through err, with
    ''' no log entry.
    ''' </summary>
    Public Function GetGenerateDataSet(ByVal NewConstr As String, ByRef err As String) As DataSet

        Dim Conn As OleDbConnection = Nothing
        If Not GlobalVar.ht_Con(NewConstr) Is Nothing Then
            Conn = DirectCast(GlobalVar.ht_Con(NewConstr), OleDbConnection)
        Else
            err = "NoConnectionAvailable"
            Return Nothing
        End If

        err = ""

        Dim MyDataAdapter As OleDbDataAdapter
        Dim LocalDataSet As New DataSet

        Try
            If LocalDataSet Is Nothing Then
                LocalDataSet = New DataSet
            End If

            Dim DefaultDatabaseConnString As String = GetDefaultDatabaseConnString(NewConstr)
            Dim DefaultDatabase As OleDbConnection = New OleDbConnection(DefaultDatabaseConnString)

            MyDataAdapter = New OleDbDataAdapter("", DefaultDatabase)

            MyDataAdapter.SelectCommand.CommandText = "Select * from Presentation"
            ' Presentation again becomes "PresentationNew" and PresentationOld becomes
            ' "Presentation" below, matching the naming of the compressed variant.
            MyDataAdapter.Fill(LocalDataSet, "PresentationNew")

            MyDataAdapter.SelectCommand.CommandText = "Select * from Calculation"
            MyDataAdapter.Fill(LocalDataSet, "Calculation")

            MyDataAdapter.SelectCommand.CommandText = "Select * from CustomCal"
            MyDataAdapter.Fill(LocalDataSet, "CustomCal")

            MyDataAdapter.SelectCommand.CommandText = "Select * from PresentationOld"
            MyDataAdapter.Fill(LocalDataSet, "Presentation")

            MyDataAdapter.SelectCommand.CommandText = "Select * from LinkTable where DelFlag = 0"
            MyDataAdapter.Fill(LocalDataSet, "LinkTable")

            MyDataAdapter.SelectCommand.CommandText = "Select * from LabelMaster"
            MyDataAdapter.Fill(LocalDataSet, "LabelMaster")

            MyDataAdapter.SelectCommand.CommandText = "Select * from Schedules"
            MyDataAdapter.Fill(LocalDataSet, "Schedules")

            MyDataAdapter.SelectCommand.CommandText = "Select * from Mandatory"
            MyDataAdapter.Fill(LocalDataSet, "Mandatory")

            ' Company-connection queries follow, each with MakeQueryForComp applied after
            ' CommandText is set and before Fill.
            MyDataAdapter = New OleDbDataAdapter("", Conn)
            MyDataAdapter.SelectCommand.CommandText = "Select * from FootNotes where DelFlag = 0"
            MakeQueryForComp(NewConstr, MyDataAdapter)
            MyDataAdapter.Fill(LocalDataSet, "FootNotes")

            MyDataAdapter.SelectCommand.CommandText = "Select * from NewNotesTagging"
            MakeQueryForComp(NewConstr, MyDataAdapter)
            MyDataAdapter.Fill(LocalDataSet, "NewNotesTagging")

            MyDataAdapter.SelectCommand.CommandText = "Select * from AutoFill"
            MakeQueryForComp(NewConstr, MyDataAdapter)
            MyDataAdapter.Fill(LocalDataSet, "AutoFill")

            MyDataAdapter.SelectCommand.CommandText = "Select * from DetailsOfShareCapital"
            MakeQueryForComp(NewConstr, MyDataAdapter)
            MyDataAdapter.Fill(LocalDataSet, "DetailsOfShareCapital")

            MyDataAdapter.SelectCommand.CommandText = "Select * from TypedData"
            MakeQueryForComp(NewConstr, MyDataAdapter)
            MyDataAdapter.Fill(LocalDataSet, "TypedData")

            MyDataAdapter.SelectCommand.CommandText = "Select * from TangibleAssets"
            MakeQueryForComp(NewConstr, MyDataAdapter)
            MyDataAdapter.Fill(LocalDataSet, "TangibleAssets")

            MyDataAdapter.SelectCommand.CommandText = "Select * from InTangibleAssets"
            MakeQueryForComp(NewConstr, MyDataAdapter)
            MyDataAdapter.Fill(LocalDataSet, "InTangibleAssets")

            MyDataAdapter.SelectCommand.CommandText = "Select * from DirectorMas"
            MakeQueryForComp(NewConstr, MyDataAdapter)
            MyDataAdapter.Fill(LocalDataSet, "DirectorMas")

            MyDataAdapter.SelectCommand.CommandText = "Select * from ParticularsNew"
            MakeQueryForComp(NewConstr, MyDataAdapter)
            MyDataAdapter.Fill(LocalDataSet, "ParticularsNew")

        Catch ex As Exception
            err = ex.Message
        End Try

        Return LocalDataSet

    End Function

    ''' <summary>
    ''' Uncompressed counterpart of GetGenerateData2017 with the same queries in the same order and
    ''' the same DataSet names, including NotAllTag; query failures are logged and also returned in
    ''' err alongside the partial DataSet.
    ''' </summary>
    Public Function GetGenerateDataSet2017(ByVal NewConstr As String, ByRef err As String) As DataSet

        Dim Conn As OleDbConnection = Nothing
        If Not GlobalVar.ht_Con(NewConstr) Is Nothing Then
            Conn = DirectCast(GlobalVar.ht_Con(NewConstr), OleDbConnection)
        Else
            err = "NoConnectionAvailable"
            Return Nothing
        End If

        err = ""

        Dim MyDataAdapter As OleDbDataAdapter
        Dim LocalDataSet As New DataSet

        Try
            If LocalDataSet Is Nothing Then
                LocalDataSet = New DataSet
            End If

            Dim DefaultDatabaseConnString As String = GetDefaultDatabaseConnString(NewConstr)
            Dim DefaultDatabase As OleDbConnection = New OleDbConnection(DefaultDatabaseConnString)

            MyDataAdapter = New OleDbDataAdapter("", DefaultDatabase)

            MyDataAdapter.SelectCommand.CommandText = "Select * from Presentation"
            MyDataAdapter.Fill(LocalDataSet, "PresentationNew")

            MyDataAdapter.SelectCommand.CommandText = "Select * from Calculation"
            MyDataAdapter.Fill(LocalDataSet, "Calculation")

            MyDataAdapter.SelectCommand.CommandText = "Select * from CustomCal"
            MyDataAdapter.Fill(LocalDataSet, "CustomCal")

            MyDataAdapter.SelectCommand.CommandText = "Select * from PresentationOld"
            MyDataAdapter.Fill(LocalDataSet, "Presentation")

            MyDataAdapter.SelectCommand.CommandText = "Select * from LinkTable where DelFlag = 0"
            MyDataAdapter.Fill(LocalDataSet, "LinkTable")

            MyDataAdapter.SelectCommand.CommandText = "Select * from LabelMaster"
            MyDataAdapter.Fill(LocalDataSet, "LabelMaster")

            MyDataAdapter.SelectCommand.CommandText = "Select * from Schedules"
            MyDataAdapter.Fill(LocalDataSet, "Schedules")

            MyDataAdapter.SelectCommand.CommandText = "Select * from Mandatory"
            MyDataAdapter.Fill(LocalDataSet, "Mandatory")

            MyDataAdapter.SelectCommand.CommandText = "Select * from NotAllTag"
            MyDataAdapter.Fill(LocalDataSet, "NotAllTag")

            ' Everything after this point reads from the cached company connection and passes
            ' through MakeQueryForComp.
            MyDataAdapter = New OleDbDataAdapter("", Conn)
            MyDataAdapter.SelectCommand.CommandText = "Select * from FootNotes where DelFlag = 0"
            MakeQueryForComp(NewConstr, MyDataAdapter)
            MyDataAdapter.Fill(LocalDataSet, "FootNotes")

            MyDataAdapter.SelectCommand.CommandText = "Select * from NewNotesTagging"
            MakeQueryForComp(NewConstr, MyDataAdapter)
            MyDataAdapter.Fill(LocalDataSet, "NewNotesTagging")

            MyDataAdapter.SelectCommand.CommandText = "Select * from AutoFill"
            MakeQueryForComp(NewConstr, MyDataAdapter)
            MyDataAdapter.Fill(LocalDataSet, "AutoFill")

            MyDataAdapter.SelectCommand.CommandText = "Select * from DetailsOfShareCapital"
            MakeQueryForComp(NewConstr, MyDataAdapter)
            MyDataAdapter.Fill(LocalDataSet, "DetailsOfShareCapital")

            MyDataAdapter.SelectCommand.CommandText = "Select * from TypedData"
            MakeQueryForComp(NewConstr, MyDataAdapter)
            MyDataAdapter.Fill(LocalDataSet, "TypedData")

            MyDataAdapter.SelectCommand.CommandText = "Select * from TangibleAssets"
            MakeQueryForComp(NewConstr, MyDataAdapter)
            MyDataAdapter.Fill(LocalDataSet, "TangibleAssets")

            MyDataAdapter.SelectCommand.CommandText = "Select * from InTangibleAssets"
            MakeQueryForComp(NewConstr, MyDataAdapter)
            MyDataAdapter.Fill(LocalDataSet, "InTangibleAssets")

            MyDataAdapter.SelectCommand.CommandText = "Select * from DirectorMas"
            MakeQueryForComp(NewConstr, MyDataAdapter)
            MyDataAdapter.Fill(LocalDataSet, "DirectorMas")

            MyDataAdapter.SelectCommand.CommandText = "Select * from ParticularsNew"
            MakeQueryForComp(NewConstr, MyDataAdapter)
            MyDataAdapter.Fill(LocalDataSet, "ParticularsNew")

        Catch ex As Exception
            err = ex.Message
            WriteLog("GetGenerate DataSet2017 : " & err)
        End Try

        Return LocalDataSet

    End Function

    ''' <summary>
    ''' Loads the ledger tables entirely from the company connection, each through MakeQueryForComp;
    ''' a failing query stops the rest and leaves its message in err.
    ''' </summary>
    Public Function GetLedgerDataset(ByVal NewConstr As String, ByRef err As String) As DataSet

        Dim Conn As OleDbConnection = Nothing
        If Not GlobalVar.ht_Con(NewConstr) Is Nothing Then
            Conn = DirectCast(GlobalVar.ht_Con(NewConstr), OleDbConnection)
        Else
            err = "NoConnectionAvailable"
            Return Nothing
        End If

        err = ""

        Dim MyDataAdapter As OleDbDataAdapter
        Dim LocalDataSet As New DataSet

        Try
            If LocalDataSet Is Nothing Then
                LocalDataSet = New DataSet
            End If

            MyDataAdapter = New OleDbDataAdapter("", Conn)
            ' DelFlag <> 1 keeps every flag value other than 1, but rows whose DelFlag is NULL are
            ' excluded because the comparison is not true for NULL.
            MyDataAdapter.SelectCommand.CommandText = "Select * from GroupMaster where DelFlag <> 1"
            MakeQueryForComp(NewConstr, MyDataAdapter)
            MyDataAdapter.Fill(LocalDataSet, "GroupMaster")

            MyDataAdapter.SelectCommand.CommandText = "Select * from TaxMaster"
            MakeQueryForComp(NewConstr, MyDataAdapter)
            MyDataAdapter.Fill(LocalDataSet, "TaxMaster")

            MyDataAdapter.SelectCommand.CommandText = "Select * from AssetsData"
            MakeQueryForComp(NewConstr, MyDataAdapter)
            MyDataAdapter.Fill(LocalDataSet, "AssetsData")

            MyDataAdapter.SelectCommand.CommandText = "Select * from LiabilitiesData"
            MakeQueryForComp(NewConstr, MyDataAdapter)
            MyDataAdapter.Fill(LocalDataSet, "LiabilitiesData")

            MyDataAdapter.SelectCommand.CommandText = "Select * from RevenueData"
            MakeQueryForComp(NewConstr, MyDataAdapter)
            MyDataAdapter.Fill(LocalDataSet, "RevenueData")

            MyDataAdapter.SelectCommand.CommandText = "Select * from ExpenseData"
            MakeQueryForComp(NewConstr, MyDataAdapter)
            MyDataAdapter.Fill(LocalDataSet, "ExpenseData")

        Catch ex As Exception
            ' No logging here; the caller must check err to tell a partial DataSet from a complete
            ' one.
            err = ex.Message
        End Try

        Return LocalDataSet

    End Function

#End Region

End Class
