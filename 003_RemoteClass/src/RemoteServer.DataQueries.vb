Imports System.IO
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports System.Windows.Forms
Imports Express
Imports RegistrationCommn
Partial Public Class RemoteServer
    Inherits MarshalByRefObject
    Implements IDisposable
    ''' <summary>
    ''' Runs queries for remote callers against connections held in ht_Con. Most methods look up an
    ''' OleDbConnection by the caller's key, run one or more SELECTs through an OleDbDataAdapter,
    ''' and return the rows in one of three forms: a DataSet or DataTable, a ByRef argument, or a
    ''' byte array from WebControlCS.DataSetCodec. Failures come back as text rather than
    ''' exceptions: an unknown key gives "NoConnectionAvailable", and a failed query gives its
    ''' exception message, while tables filled before the failure are still returned. Several
    ''' methods pass the key or the adapter through MakeQueryForComp before querying. Some read
    ''' reference tables through a separate connection built from GetDefaultDatabaseConnString, and
    ''' WriteLog records progress and errors in a text file.
    ''' </summary>
    Public Sub GetDataSet_Word(ByVal NewConstr As String, ByVal strSql As String, ByRef msg As String, ByRef dss As DataSet, ByVal TblName As String)
        Dim Con As OleDbConnection = Nothing
        ' The key is replaced by what MakeQueryForComp returns for this SQL, so the ht_Con lookup
        ' below uses that derived key, not the caller's string.
        NewConstr = MakeQueryForComp(NewConstr, strSql)
        ' A key with no entry in ht_Con ends the call with msg set to "NoConnectionAvailable" and
        ' dss left as the caller passed it.
        If ht_Con(NewConstr) IsNot Nothing Then
            Con = CType(ht_Con(NewConstr), OleDbConnection)
        Else
            msg = "NoConnectionAvailable"
            Exit Sub
        End If
        msg = ""
        ' The adapter starts with empty command text; its SelectCommand is reused and CommandText
        ' is set before each Fill.
        Dim ad As New OleDbDataAdapter("", Con)
        Try
            ' Fill opens a closed connection itself and closes it afterwards, but leaves an
            ' already open one open; closing first makes Fill manage the shared connection for
            ' this call.
            Con.Close()
            ' A DataSet passed in by the caller is kept, so Fill with an existing TblName adds
            ' rows to that table; without a primary key, repeated calls give duplicate rows.
            If dss Is Nothing Then
                dss = New DataSet
            End If
            ad.SelectCommand.CommandText = strSql
            ad.Fill(dss, TblName)
        Catch ex As Exception
            ' On failure the error text is returned in msg and dss keeps whatever was filled
            ' before the exception.
            msg = ex.Message
        End Try
    End Sub
    ''' <summary>
    ''' Loads the tagging tables for one year into ds under fixed table names; the key is used as
    ''' given, without MakeQueryForComp.
    ''' </summary>
    Public Sub GetTaxonomyDataExist(ByVal NewConstr As String, ByRef msg As String, ByRef ds As DataSet, ByVal Year As Integer)
        Dim Con As OleDbConnection = Nothing
        If ht_Con(NewConstr) IsNot Nothing Then
            Con = CType(ht_Con(NewConstr), OleDbConnection)
        Else
            msg = "NoConnectionAvailable"
            Exit Sub
        End If
        msg = ""
        Dim ad As New OleDbDataAdapter("", Con)
        Try
            Con.Close()
            ' Tables already in a caller's DataSet with the same names receive the new rows
            ' appended.
            If ds Is Nothing Then
                ds = New DataSet
            End If
            ' Year goes into the SQL through Val, e.g. 2023 gives "YYear=2023"; TagData also keeps
            ' rows whose YYear is null or 0, which the next three tables do not.
            ad.SelectCommand.CommandText = "Select * from TagData where (YYear=" & Val(Year) & " or YYear is null or YYear=0)"
            ad.Fill(ds, "TagData")
            ad.SelectCommand.CommandText = "Select * from TypedData where YYear=" & Val(Year)
            ad.Fill(ds, "TypedData")
            ad.SelectCommand.CommandText = "Select * from FootNotes where YYear=" & Val(Year)
            ad.Fill(ds, "FootNotes")
            ad.SelectCommand.CommandText = "Select * from NewNotesTagging where YYear=" & Val(Year)
            ad.Fill(ds, "NewNotesTagging")
            ' The Taxonomy table is not year-filtered: it holds only the Data column of
            ' NewNotesTagging rows whose ElementName is the marker '^^Taxonomy^^'.
            ad.SelectCommand.CommandText = "Select Data from NewNotesTagging where ElementName='^^Taxonomy^^'"
            ad.Fill(ds, "Taxonomy")
        Catch ex As Exception
            msg = ex.Message
        End Try
    End Sub
    ''' <summary>
    ''' Same path as GetTaxonomyDataExist, but every row of the four tables is read and no Taxonomy
    ''' table is added.
    ''' </summary>
    Public Sub GetTaxonomyDataExistAll(ByVal NewConstr As String, ByRef msg As String, ByRef ds As DataSet)
        Dim Con As OleDbConnection = Nothing
        If ht_Con(NewConstr) IsNot Nothing Then
            Con = CType(ht_Con(NewConstr), OleDbConnection)
        Else
            msg = "NoConnectionAvailable"
            Exit Sub
        End If
        msg = ""
        Dim ad As New OleDbDataAdapter("", Con)
        Try
            Con.Close()
            If ds Is Nothing Then
                ds = New DataSet
            End If
            ad.SelectCommand.CommandText = "Select * from TagData"
            ad.Fill(ds, "TagData")
            ad.SelectCommand.CommandText = "Select * from TypedData"
            ad.Fill(ds, "TypedData")
            ad.SelectCommand.CommandText = "Select * from FootNotes"
            ad.Fill(ds, "FootNotes")
            ad.SelectCommand.CommandText = "Select * from NewNotesTagging"
            ad.Fill(ds, "NewNotesTagging")
        Catch ex As Exception
            msg = ex.Message
        End Try
    End Sub
    ''' <summary>
    ''' Runs caller-supplied SQL into a fresh DataTable returned through dt, named TblName ("tbl" by
    ''' default).
    ''' </summary>
    Public Sub GetDataTable(ByVal NewConstr As String, ByVal strSql As String, ByRef msg As String, ByRef dt As DataTable, Optional ByVal TblName As String = "tbl")
        Dim Con As OleDbConnection = Nothing
        NewConstr = MakeQueryForComp(NewConstr, strSql)
        If ht_Con(NewConstr) IsNot Nothing Then
            Con = CType(ht_Con(NewConstr), OleDbConnection)
        Else
            msg = "NoConnectionAvailable"
            Exit Sub
        End If
        msg = ""
        Dim ad As New OleDbDataAdapter("", Con)
        Try
            Con.Close()
            ' dt is always replaced with a new table, so any table the caller passed in is
            ' discarded; if Fill throws, the caller gets this empty table without TblName.
            dt = New DataTable
            ad.SelectCommand.CommandText = strSql
            ad.Fill(dt)
            ' The name is set after filling because Fill(DataTable) takes no table name.
            dt.TableName = TblName
        Catch ex As Exception
            msg = ex.Message
        End Try
    End Sub
    ''' <summary>
    ''' Returns the result compressed by WebControlCS.DataSetCodec instead of as a DataTable, for
    ''' transfer to a remote caller.
    ''' </summary>
    Public Function GetDataTableNew(ByVal NewConstr As String, ByVal strSql As String, ByRef msg As String) As Byte()
        Dim Con As OleDbConnection = Nothing
        Dim dt As DataTable = New DataTable()
        NewConstr = MakeQueryForComp(NewConstr, strSql)
        If ht_Con(NewConstr) IsNot Nothing Then
            Con = CType(ht_Con(NewConstr), OleDbConnection)
        Else
            msg = "NoConnectionAvailable"
            Return Nothing
        End If
        msg = ""
        Dim ad As New OleDbDataAdapter("", Con)
        ' Unlike GetDataTable, the shared connection is not closed first, so Fill leaves it in
        ' whatever open or closed state it already had.
        Try
            If dt Is Nothing Then
                dt = New DataTable
            End If
            ad.SelectCommand.CommandText = strSql
            ad.Fill(dt)

        Catch ex As Exception
            msg = ex.Message
        End Try
        ' Compression runs even when the query failed, so the caller gets an empty or partial
        ' table with the error in msg; only a compression error returns Nothing, and that error
        ' goes to the log, not to msg.
        Try
            Dim AllComressFile() As Byte = WebControlCS.DataSetCodec.CompressDataTable(dt)
            Return AllComressFile

        Catch ex As Exception
            WriteLog("GetDataTable word compress :- " & ex.Message)

            Return Nothing
        End Try
    End Function
    ''' <summary>
    ''' Same query path as GetDataTableNew but returns the DataTable uncompressed; after a query
    ''' error the empty table is returned with msg set.
    ''' </summary>
    Public Function GetDataTableNew1(ByVal NewConstr As String, ByVal strSql As String, ByRef msg As String) As DataTable
        Dim Con As OleDbConnection = Nothing
        Dim dt As DataTable = New DataTable()
        NewConstr = MakeQueryForComp(NewConstr, strSql)
        If ht_Con(NewConstr) IsNot Nothing Then
            Con = CType(ht_Con(NewConstr), OleDbConnection)
        Else
            msg = "NoConnectionAvailable"
            Return Nothing
        End If
        msg = ""
        Dim ad As New OleDbDataAdapter("", Con)
        Try
            If dt Is Nothing Then
                dt = New DataTable
            End If
            ad.SelectCommand.CommandText = strSql
            ad.Fill(dt)

        Catch ex As Exception
            msg = ex.Message
        End Try

        Return dt

    End Function
    ''' <summary>
    ''' Passes the key straight to GetDefaultDatabaseConnString; with no declared return type, the
    ''' result comes back typed as Object.
    ''' </summary>
    Public Function GetConStringDefault(ByVal NewConstr As String)
        Return GetDefaultDatabaseConnString(NewConstr)
    End Function
    Public Function GetDataTableDefault(ByVal NewConstr As String, ByVal strSql As String, ByRef msg As String) As DataTable
        Dim Con As OleDbConnection = Nothing
        Dim dt As DataTable = New DataTable()
        NewConstr = MakeQueryForComp(NewConstr, strSql)
        ' The ht_Con lookup only checks that the derived key is known; the connection found there
        ' is replaced below.
        If ht_Con(NewConstr) IsNot Nothing Then
            Con = CType(ht_Con(NewConstr), OleDbConnection)
        Else
            msg = "NoConnectionAvailable"
            Return Nothing
        End If
        msg = ""
        Dim defDatabaseStr As String = GetDefaultDatabaseConnString(NewConstr)
        ' The query runs against a new connection to the default database built from the derived
        ' key, which Fill opens and closes.
        Con = New OleDbConnection(defDatabaseStr)
        Dim ad As New OleDbDataAdapter("", Con)
        Try
            If dt Is Nothing Then
                dt = New DataTable
            End If
            ad.SelectCommand.CommandText = strSql
            ad.Fill(dt)

        Catch ex As Exception
            msg = ex.Message
        End Try

        Return dt

    End Function
    ''' <summary>
    ''' Reads the trial balance and its related tables into one DataSet and returns it compressed by
    ''' WebControlCS.DataSetCodec.
    ''' </summary>
    Public Function GetTrialData(ByVal NewConstr As String, ByRef err As String) As Byte()
        Dim Con As OleDbConnection = Nothing
        If ht_Con(NewConstr) IsNot Nothing Then
            Con = CType(ht_Con(NewConstr), OleDbConnection)
        Else
            err = "NoConnectionAvailable"
            Return Nothing
        End If

        err = ""
        Dim ad As New OleDbDataAdapter("", Con)
        Dim ds As New DataSet
        Try
            If ds Is Nothing Then
                ds = New DataSet
            End If
            ' AccountName1 is the account name alone when Flag_T2 is empty, null or equal to it,
            ' otherwise the name with Flag_T2 in brackets, e.g. 'Cash' with Flag_T2 'Main' gives
            ' 'Cash (Main)'.
            ad.SelectCommand.CommandText = "Select * ,iif(AccountName=Flag_T2 or Flag_T2='' or Flag_T2 is null , AccountName , AccountName + ' (' + Flag_T2 + ')') as AccountName1 from TrialElement"
            ' MakeQueryForComp receives the adapter after each CommandText is set and before its
            ' Fill, so it sees the final text of each query.
            MakeQueryForComp(NewConstr, ad)
            ad.Fill(ds, "TrialElement")
            MakeQueryForComp(NewConstr, ad)
            ad.SelectCommand.CommandText = "Select * from PresentationNew"
            MakeQueryForComp(NewConstr, ad)
            ad.Fill(ds, "PresentationNew")
            ad.SelectCommand.CommandText = "Select * from Calculation"
            MakeQueryForComp(NewConstr, ad)
            ad.Fill(ds, "Calculation")
            ' val(amount) adds amount1, a numeric copy of amount, beside the original column.
            ad.SelectCommand.CommandText = "Select *, val(amount) as amount1 from TagData"
            MakeQueryForComp(NewConstr, ad)
            ad.Fill(ds, "TagData")
            ad.SelectCommand.CommandText = "Select * from CustomCal"
            MakeQueryForComp(NewConstr, ad)
            ad.Fill(ds, "CustomCal")
            ad.SelectCommand.CommandText = "Select * from FootNotes where DelFlag = 0"
            MakeQueryForComp(NewConstr, ad)
            ad.Fill(ds, "FootNotes")
            ad.SelectCommand.CommandText = "Select * from LinkTable where DelFlag = 0"
            MakeQueryForComp(NewConstr, ad)
            ad.Fill(ds, "LinkTable")
            ad.SelectCommand.CommandText = "Select * from LabelMaster"
            MakeQueryForComp(NewConstr, ad)
            ad.Fill(ds, "LabelMaster")
            ad.SelectCommand.CommandText = "Select * from NewNotesTagging"
            MakeQueryForComp(NewConstr, ad)
            ad.Fill(ds, "NewNotesTagging")
            ad.SelectCommand.CommandText = "Select * from DesignTable"
            MakeQueryForComp(NewConstr, ad)
            ad.Fill(ds, "DesignTable")
            ad.SelectCommand.CommandText = "Select * from LinkSchedule where DelFlag=0"
            MakeQueryForComp(NewConstr, ad)
            ad.Fill(ds, "LinkSchedule")
            ad.SelectCommand.CommandText = "select * from Schedules"
            MakeQueryForComp(NewConstr, ad)
            ad.Fill(ds, "Schedules")
            ' DelFlag<>1 also drops rows whose DelFlag is null, because a comparison with null is
            ' not true.
            ad.SelectCommand.CommandText = "select * from PeriodMaster where DelFlag<>1"
            MakeQueryForComp(NewConstr, ad)
            ad.Fill(ds, "PeriodMaster")
        Catch ex As Exception
            err = ex.Message
        End Try
        ' The DataSet is compressed even after a query error, so the caller receives the tables
        ' filled so far; an exception from compression is not caught here and reaches the caller.
        Dim AllComressFile() As Byte = WebControlCS.DataSetCodec.CompressDataSet(ds)
        Return AllComressFile
    End Function
    ''' <summary>
    ''' Uncompressed counterpart of GetTrialData for callers that take a DataSet.
    ''' </summary>
    Public Function GetTrialDataSet(ByVal NewConstr As String, ByRef err As String) As DataSet
        Dim Con As OleDbConnection = Nothing
        If ht_Con(NewConstr) IsNot Nothing Then
            Con = CType(ht_Con(NewConstr), OleDbConnection)
        Else
            err = "NoConnectionAvailable"
            Return Nothing
        End If

        err = ""
        Dim ad As New OleDbDataAdapter("", Con)
        Dim ds As New DataSet
        Try
            If ds Is Nothing Then
                ds = New DataSet
            End If
            ad.SelectCommand.CommandText = "Select * ,iif(AccountName=Flag_T2 or Flag_T2='' or Flag_T2 is null , AccountName , AccountName + ' (' + Flag_T2 + ')') as AccountName1 from TrialElement"
            MakeQueryForComp(NewConstr, ad)
            ad.Fill(ds, "TrialElement")
            MakeQueryForComp(NewConstr, ad)

            ' This reads the Presentation table but stores it as PresentationNew, the same name
            ' GetTrialData uses for the PresentationNew table.
            ad.SelectCommand.CommandText = "Select *       from Presentation"
            MakeQueryForComp(NewConstr, ad)
            ad.Fill(ds, "PresentationNew")
            ad.SelectCommand.CommandText = "Select * from Calculation"
            MakeQueryForComp(NewConstr, ad)
            ad.Fill(ds, "Calculation")
            ad.SelectCommand.CommandText = "Select *, val(amount) as amount1 from TagData"
            MakeQueryForComp(NewConstr, ad)
            ad.Fill(ds, "TagData")
            ad.SelectCommand.CommandText = "Select * from CustomCal"
            MakeQueryForComp(NewConstr, ad)
            ad.Fill(ds, "CustomCal")
            ad.SelectCommand.CommandText = "Select * from FootNotes where DelFlag = 0"
            MakeQueryForComp(NewConstr, ad)
            ad.Fill(ds, "FootNotes")
            ad.SelectCommand.CommandText = "Select * from LinkTable where DelFlag = 0"
            MakeQueryForComp(NewConstr, ad)
            ad.Fill(ds, "LinkTable")
            ad.SelectCommand.CommandText = "Select * from LabelMaster"
            MakeQueryForComp(NewConstr, ad)
            ad.Fill(ds, "LabelMaster")
            ad.SelectCommand.CommandText = "Select * from NewNotesTagging"
            MakeQueryForComp(NewConstr, ad)
            ad.Fill(ds, "NewNotesTagging")
            ad.SelectCommand.CommandText = "Select * from DesignTable"
            MakeQueryForComp(NewConstr, ad)
            ad.Fill(ds, "DesignTable")
            ad.SelectCommand.CommandText = "Select * from LinkSchedule where DelFlag=0"
            MakeQueryForComp(NewConstr, ad)
            ad.Fill(ds, "LinkSchedule")
            ad.SelectCommand.CommandText = "select * from Schedules"
            MakeQueryForComp(NewConstr, ad)
            ad.Fill(ds, "Schedules")
            ad.SelectCommand.CommandText = "select * from PeriodMaster where DelFlag<>1"
            MakeQueryForComp(NewConstr, ad)
            ad.Fill(ds, "PeriodMaster")
        Catch ex As Exception
            err = ex.Message
        End Try
        Return ds
    End Function
    ''' <summary>
    ''' Collects the trial, design, voucher, footer, notes and director tables into one uncompressed
    ''' DataSet, each query passed through MakeQueryForComp.
    ''' </summary>
    Public Function GetConsolData(ByVal NewConstr As String, ByRef err As String) As DataSet
        Dim Con As OleDbConnection = Nothing
        If ht_Con(NewConstr) IsNot Nothing Then
            Con = CType(ht_Con(NewConstr), OleDbConnection)
        Else
            err = "NoConnectionAvailable"
            Return Nothing
        End If

        err = ""
        Dim ad As New OleDbDataAdapter("", Con)
        Dim ds As New DataSet
        Try
            If ds Is Nothing Then
                ds = New DataSet
            End If

            ad.SelectCommand.CommandText = "Select * ,iif(AccountName=Flag_T2 or Flag_T2='' or Flag_T2 is null , AccountName , AccountName + ' (' + Flag_T2 + ')') as AccountName1 from TrialElement"
            MakeQueryForComp(NewConstr, ad)
            ad.Fill(ds, "TrialElement")

            ad.SelectCommand.CommandText = "Select * from PresentationNew"
            MakeQueryForComp(NewConstr, ad)
            ad.Fill(ds, "PresentationNew")

            ad.SelectCommand.CommandText = "Select * from Calculation"
            MakeQueryForComp(NewConstr, ad)
            ad.Fill(ds, "Calculation")

            ad.SelectCommand.CommandText = "Select * from CustomCal"
            MakeQueryForComp(NewConstr, ad)
            ad.Fill(ds, "CustomCal")

            ad.SelectCommand.CommandText = "Select * from LabelMaster"
            MakeQueryForComp(NewConstr, ad)
            ad.Fill(ds, "LabelMaster")

            ' The left join keeps every DesignTable row; Footer is null where Flag_N2 matches no
            ' FooterMaster Id.
            ad.SelectCommand.CommandText = "Select A.*,B.FooterMessage as Footer from DesignTable A left Join FooterMaster B on A.Flag_N2=B.Id"
            MakeQueryForComp(NewConstr, ad)
            ad.Fill(ds, "DesignTable")

            ad.SelectCommand.CommandText = "Select * from LinkSchedule where DelFlag=0"
            MakeQueryForComp(NewConstr, ad)
            ad.Fill(ds, "LinkSchedule")

            ad.SelectCommand.CommandText = "Select * from Vouchers where DelFlag = 0"
            MakeQueryForComp(NewConstr, ad)
            ad.Fill(ds, "Vouchers")

            ad.SelectCommand.CommandText = "Select * from VoucherDetail where DelFlag = 0"
            MakeQueryForComp(NewConstr, ad)
            ad.Fill(ds, "VoucherDetail")

            ad.SelectCommand.CommandText = "Select * from FootNotes where DelFlag = 0"
            MakeQueryForComp(NewConstr, ad)
            ad.Fill(ds, "FootNotes")

            ad.SelectCommand.CommandText = "Select * from LinkTable where DelFlag = 0"
            MakeQueryForComp(NewConstr, ad)
            ad.Fill(ds, "LinkTable")

            ad.SelectCommand.CommandText = "Select * from NewNotesTagging"
            MakeQueryForComp(NewConstr, ad)
            ad.Fill(ds, "NewNotesTagging")

            ad.SelectCommand.CommandText = "select * from Schedules"
            MakeQueryForComp(NewConstr, ad)
            ad.Fill(ds, "Schedules")
            ad.SelectCommand.CommandText = "select * from FooterMaster where DelFlag = 0"
            MakeQueryForComp(NewConstr, ad)
            ad.Fill(ds, "FooterMaster")
            ' Only the three name columns are read, and Flag4<>1 also excludes rows where Flag4 is
            ' null.
            ad.SelectCommand.CommandText = "select FName , MName , LName from DirectorMas where Flag4<>1"
            MakeQueryForComp(NewConstr, ad)
            ad.Fill(ds, "DirectorMas")
        Catch ex As Exception
            err = ex.Message
        End Try
        Return ds
    End Function
    ''' <summary>
    ''' Reads only undeleted voucher headers and details, using the key as given, without closing
    ''' the connection first or calling MakeQueryForComp.
    ''' </summary>
    Public Function GetVoucherDataset(ByVal NewConstr As String, ByRef err As String) As DataSet
        Dim Con As OleDbConnection = Nothing
        If ht_Con(NewConstr) IsNot Nothing Then
            Con = CType(ht_Con(NewConstr), OleDbConnection)
        Else
            err = "NoConnectionAvailable"
            Return Nothing
        End If
        err = ""
        Dim ad As New OleDbDataAdapter("", Con)
        Dim ds As New DataSet
        Try
            If ds Is Nothing Then
                ds = New DataSet
            End If
            ad.SelectCommand.CommandText = "Select * from Vouchers where DelFlag = 0"
            ad.Fill(ds, "Vouchers")
            ad.SelectCommand.CommandText = "Select * from VoucherDetail where DelFlag = 0"
            ad.Fill(ds, "VoucherDetail")
        Catch ex As Exception
            err = ex.Message
        End Try
        Return ds
    End Function

    ''' <summary>
    ''' Appends one line, local time then the message, to BsXbrlLog.txt in the application's startup
    ''' folder; True opens the file for appending.
    ''' </summary>
    Public Sub WriteLog(ByVal MSG As String)
        ' Any error while writing is swallowed, so logging never raises an exception into the
        ' calling query method.
        Try
            Dim writer As New StreamWriter(Application.StartupPath & "\BsXbrlLog.txt", True)
            writer.WriteLine(Date.Now.ToString() + " : " + MSG)
            writer.Close()
            writer.Dispose()
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Returns WhetherTags joined to presentation labels from the default database, plus FlagData
    ''' from the keyed connection.
    ''' </summary>
    Public Function GetWhetherData(ByVal NewConstr As String, ByRef err As String) As DataSet
        WriteLog("GetGenerateData started....")
        Dim Con As OleDbConnection = Nothing
        If ht_Con(NewConstr) IsNot Nothing Then
            Con = CType(ht_Con(NewConstr), OleDbConnection)
        Else
            err = "NoConnectionAvailable"
            Return Nothing
        End If
        err = ""
        Dim ad As OleDbDataAdapter
        Dim ds As New DataSet
        Try
            If ds Is Nothing Then
                ds = New DataSet
            End If
            ' The first query uses a separate connection built from GetDefaultDatabaseConnString,
            ' not the ht_Con entry; Fill opens and closes it.
            Dim defDatabaseStr As String = GetDefaultDatabaseConnString(NewConstr)
            Dim isNewCrCon As OleDbConnection = New OleDbConnection(defDatabaseStr)
            ad = New OleDbDataAdapter("", isNewCrCon)
            ' The inner join drops WhetherTags rows whose SElementName has no matching LabelName1
            ' in Presentation.
            ad.SelectCommand.CommandText = "Select A.*,B.FullPath as FullPath,B.DisplayName as DisplayName from WhetherTags A inner join Presentation B on A.SElementName=B.LabelName1"
            ad.Fill(ds, "WhetherTags")
            ' A new adapter switches to the ht_Con connection for the keyed table, which goes
            ' through MakeQueryForComp like the other keyed queries.
            ad = New OleDbDataAdapter("", Con)
            ad.SelectCommand.CommandText = "select * from FlagData"
            MakeQueryForComp(NewConstr, ad)
            ad.Fill(ds, "FlagData")
        Catch ex As Exception
            ' The error is both returned in err and logged; ds is still returned with any tables
            ' already filled.
            err = ex.Message
            WriteLog(err)
        End Try
        Try
            Return ds
        Catch ex As Exception
            WriteLog(ex.Message)
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Gathers the generation data from two sources into one DataSet and returns it compressed; the
    ''' start and any errors are written to the log.
    ''' </summary>
    Public Function GetGenerateData(ByVal NewConstr As String, ByRef err As String) As Byte()
        WriteLog("GetGenerateData started....")
        Dim Con As OleDbConnection = Nothing
        If ht_Con(NewConstr) IsNot Nothing Then
            Con = CType(ht_Con(NewConstr), OleDbConnection)
        Else
            err = "NoConnectionAvailable"
            Return Nothing
        End If
        err = ""
        Dim ad As OleDbDataAdapter
        Dim ds As New DataSet
        Try
            If ds Is Nothing Then
                ds = New DataSet
            End If
            ' Reference tables in this first group come from the default database connection and
            ' are not passed through MakeQueryForComp.
            Dim defDatabaseStr As String = GetDefaultDatabaseConnString(NewConstr)
            Dim isNewCrCon As OleDbConnection = New OleDbConnection(defDatabaseStr)
            ad = New OleDbDataAdapter("", isNewCrCon)
            ' Table names are remapped: Presentation is stored as PresentationNew and
            ' PresentationOld as Presentation, so callers must use the DataSet names, not the
            ' database names.
            ad.SelectCommand.CommandText = "Select * from Presentation"
            ad.Fill(ds, "PresentationNew")
            ad.SelectCommand.CommandText = "Select * from Calculation"
            ad.Fill(ds, "Calculation")
            ad.SelectCommand.CommandText = "Select * from CustomCal"
            ad.Fill(ds, "CustomCal")
            ad.SelectCommand.CommandText = "Select * from PresentationOld"
            ad.Fill(ds, "Presentation")
            ad.SelectCommand.CommandText = "Select * from LinkTable where DelFlag = 0"
            ad.Fill(ds, "LinkTable")
            ad.SelectCommand.CommandText = "Select * from LabelMaster"
            ad.Fill(ds, "LabelMaster")
            ad.SelectCommand.CommandText = "select * from Schedules"
            ad.Fill(ds, "Schedules")
            ad.SelectCommand.CommandText = "select * from Mandatory"
            ad.Fill(ds, "Mandatory")
            ' From here on, tables come from the keyed ht_Con connection, each query passed
            ' through MakeQueryForComp before filling.
            ad = New OleDbDataAdapter("", Con)
            ad.SelectCommand.CommandText = "Select * from FootNotes where DelFlag = 0"
            MakeQueryForComp(NewConstr, ad)
            ad.Fill(ds, "FootNotes")
            ad.SelectCommand.CommandText = "Select * from NewNotesTagging"
            MakeQueryForComp(NewConstr, ad)
            ad.Fill(ds, "NewNotesTagging")
            ad.SelectCommand.CommandText = "select * from AutoFill"
            MakeQueryForComp(NewConstr, ad)
            ad.Fill(ds, "AutoFill")
            ad.SelectCommand.CommandText = "select * from DetailsOfShareCapital"
            MakeQueryForComp(NewConstr, ad)
            ad.Fill(ds, "DetailsOfShareCapital")
            ad.SelectCommand.CommandText = "select * from TypedData"
            MakeQueryForComp(NewConstr, ad)
            ad.Fill(ds, "TypedData")
            ad.SelectCommand.CommandText = "select * from TangibleAssets"
            MakeQueryForComp(NewConstr, ad)
            ad.Fill(ds, "TangibleAssets")
            ad.SelectCommand.CommandText = "select * from InTangibleAssets"
            MakeQueryForComp(NewConstr, ad)
            ad.Fill(ds, "InTangibleAssets")
            ad.SelectCommand.CommandText = "select * from DirectorMas"
            MakeQueryForComp(NewConstr, ad)
            ad.Fill(ds, "DirectorMas")
            ad.SelectCommand.CommandText = "select * from ParticularsNew"
            MakeQueryForComp(NewConstr, ad)
            ad.Fill(ds, "ParticularsNew")
        Catch ex As Exception
            ' A failure stops the remaining queries; the partial DataSet is still compressed
            ' below.
            err = ex.Message
            WriteLog(err)
        End Try
        ' A compression error is logged and returns Nothing while err keeps its earlier value, so
        ' callers must check the returned array as well as err.
        Try
            Dim AllComressFile() As Byte = WebControlCS.DataSetCodec.CompressDataSet(ds)
            Return AllComressFile
        Catch ex As Exception
            WriteLog(ex.Message)
            Return Nothing
        End Try
    End Function

End Class
