' Builds DataSets of shared reference tables and company tables for remote callers, reading them
' over OleDb; most entry points return the result compressed through DataSetCodec.CompressDataSet.
' Each DataSet loader first requires a connection registered in GlobalVar.ht_Con under the
' caller's NewConstr. Most loaders then read shared tables through a second connection, whose
' string comes from GetDefaultDatabaseConnString, and company tables through the registered
' connection. After each command text is set, the adapter is passed to MakeQueryForComp. Errors
' inside a load are reported through the ByRef err string rather than thrown, so a caller can get
' a partly filled result together with a non-empty err. The two functions at the end read a
' taxonomy setting straight from a connection string and fall back to a default when nothing is
' found.
Imports System.Data.OleDb
Imports WebControlCS

Partial Public Class RemoteServer
    Inherits MarshalByRefObject
    Implements IDisposable

    ''' <summary>
    ''' Returns the widest compressed load in this file: shared presentation, tag and schedule
    ''' tables plus company tables. loadtype only matters when it equals "Excel" or "Word"; any
    ''' other value, including the default empty string, also loads four extra shared tables.
    ''' Returns Nothing when NewConstr has no registered connection or compression fails. Otherwise
    ''' it returns bytes even if a query failed, with err holding that failure's message.
    ''' </summary>
    Public Function GetExcelWordDataSetIndas_Compress_Global(ByVal NewConstr As String, ByRef err As String, Optional ByVal loadtype As String = "") As Byte()
        WriteLog("GetExcelWordDataSetIndas_Compress_Global started....")
        Dim con As OleDbConnection = Nothing
        ' A missing entry stops the call before any query runs, with err set to a fixed marker
        ' that callers can test for; the registered connection itself is only used for the company
        ' tables further down.
        If GlobalVar.ht_Con.Item(NewConstr) IsNot Nothing Then
            con = GlobalVar.ht_Con.Item(NewConstr)
        Else
            err = "NoConnectionAvailable"
            Return Nothing
        End If
        ' err is cleared only after the lookup succeeds, so on the early return above it carries
        ' the marker, and otherwise it stays empty unless a query throws.
        err = ""
        Dim ds As New DataSet
        Dim da As OleDbDataAdapter
        Try
            If ds Is Nothing Then
                ds = New DataSet
            End If
            Dim db_ConnectionString As String
            db_ConnectionString = GetDefaultDatabaseConnString(NewConstr)
            ' ConP is never opened here; OleDbDataAdapter.Fill opens a closed connection for each
            ' fill and closes it again afterwards.
            Dim ConP As New OleDbConnection(db_ConnectionString)
            da = New OleDbDataAdapter("", ConP)
            ' The shared PresentationOld table is stored under the name "Presentation", and
            ' SchedulesIndas further down is stored as "Schedules", so consumers must look these
            ' up by the DataSet names, not the source table names.
            da.SelectCommand.CommandText = "Select * from PresentationOld"
            da.Fill(ds, "Presentation")
            da.SelectCommand.CommandText = "Select * from AutoTag"
            da.Fill(ds, "AutoTag")
            da.SelectCommand.CommandText = "Select * from Calculation"
            da.Fill(ds, "Calculation")
            da.SelectCommand.CommandText = "Select * from CustomCal"
            da.Fill(ds, "CustomCal")
            da.SelectCommand.CommandText = "Select * from VTags"
            da.Fill(ds, "VTags")
            ' Only rows with DelFlag = 0 are copied; rows where DelFlag is Null fail this test as
            ' well.
            da.SelectCommand.CommandText = "Select * from LinkTable where DelFlag = 0"
            da.Fill(ds, "LinkTable")
            da.SelectCommand.CommandText = "Select * from LabelMaster"
            da.Fill(ds, "LabelMaster")
            da.SelectCommand.CommandText = "select * from NoteAllTags"
            da.Fill(ds, "NoteAllTags")
            da.SelectCommand.CommandText = "Select * from SchedulesIndas"
            da.Fill(ds, "Schedules")
            ' The inner Try keeps an unexpected NewConstr shape from aborting the whole load: if
            ' anything here throws, LinkWhetherTable is simply left out of the DataSet and err is
            ' untouched.
            Try
                Dim testv As String() = NewConstr.Split("\")
                ' NewConstr is split on backslashes, the second-to-last segment is trimmed, and
                ' characters 9 to 12 are read with Val. If that segment were "ABCDEFGHI2018X",
                ' Substring(9, 4) gives "2018", 2018 > 2016, and the table is loaded. Fewer than
                ' two segments, or a segment shorter than 13 characters, throws and is swallowed;
                ' a non-numeric slice gives 0 and skips the table.
                If Val(testv(testv.Length - 2).Trim.Substring(9, 4)) > 2016 Then
                    da.SelectCommand.CommandText = "Select * from LinkWhetherTable where Flag1=1"
                    da.Fill(ds, "LinkWhetherTable")
                End If
            Catch ex As Exception

            End Try
            ' The extra tables are stored as "SchedulesXml" and "PresentationNew" so they don't
            ' land in the "Schedules" and "Presentation" tables filled above from other sources;
            ' Fill into an existing table name would append rows to it.
            If loadtype <> "Excel" AndAlso loadtype <> "Word" Then
                da.SelectCommand.CommandText = "Select * from Schedules"
                da.Fill(ds, "SchedulesXml")
                da.SelectCommand.CommandText = "Select * from Presentation"
                da.Fill(ds, "PresentationNew")
                da.SelectCommand.CommandText = "Select * from Mandatory"
                da.Fill(ds, "Mandatory")
                da.SelectCommand.CommandText = "Select * from NotAllTag"
                da.Fill(ds, "NotAllTag")
            End If

            ' From here on the adapter runs against the registered company connection rather than
            ' the shared database. Each query follows the same order: set CommandText, pass the
            ' adapter to MakeQueryForComp, then Fill; new queries should keep that order.
            da = New OleDbDataAdapter("", con)
            MakeQueryForComp(NewConstr, da)
            da.SelectCommand.CommandText = "Select * from FootNotes where DelFlag = 0"
            MakeQueryForComp(NewConstr, da)
            da.Fill(ds, "FootNotes")


            da.SelectCommand.CommandText = "Select * from NewNotesTagging"
            MakeQueryForComp(NewConstr, da)
            da.Fill(ds, "NewNotesTagging")

            da.SelectCommand.CommandText = "select * from AutoFill"
            MakeQueryForComp(NewConstr, da)
            da.Fill(ds, "AutoFill")

            da.SelectCommand.CommandText = "select * from DetailsOfShareCapital"
            MakeQueryForComp(NewConstr, da)
            da.Fill(ds, "DetailsOfShareCapital")

            da.SelectCommand.CommandText = "select * from TypedData"
            MakeQueryForComp(NewConstr, da)
            da.Fill(ds, "TypedData")

            da.SelectCommand.CommandText = "select * from TagData"
            MakeQueryForComp(NewConstr, da)
            da.Fill(ds, "TagData")

            da.SelectCommand.CommandText = "select * from TangibleAssets"
            MakeQueryForComp(NewConstr, da)
            da.Fill(ds, "TangibleAssets")

            da.SelectCommand.CommandText = "select * from InTangibleAssets"
            MakeQueryForComp(NewConstr, da)
            da.Fill(ds, "InTangibleAssets")

            da.SelectCommand.CommandText = "select * from DirectorMas"
            MakeQueryForComp(NewConstr, da)
            da.Fill(ds, "DirectorMas")

            da.SelectCommand.CommandText = "select * from ParticularsNew"
            MakeQueryForComp(NewConstr, da)
            da.Fill(ds, "ParticularsNew")

            ' Fills "TangibleAssets1" from rows whose ParticularName ends in "Member". Each row is
            ' paired with its ParentId, renamed Pid, by matching the numeric value of ParticularId
            ' to ParticularsNew.Code; rows with no matching code are dropped by the inner join.
            da.SelectCommand.CommandText = "Select A.ParticularName,A.Particulars,A.ParticularId,B.ParentId as Pid from " &
                                           "TangibleAssets1 as A inner join ParticularsNew as B on val(A.ParticularId)=B.Code " &
                                           "where A.ParticularName like '%Member'"
            MakeQueryForComp(NewConstr, da)
            da.Fill(ds, "TangibleAssets1")


            ' The same join for intangible rows, stored as "IntangibleAssets1", a name distinct
            ' from the "InTangibleAssets" table filled above.
            da.SelectCommand.CommandText = "Select A.ParticularName,A.Particulars,A.ParticularId,B.ParentId as Pid from " &
                                                       "InTangibleAssets1 as A inner join ParticularsNew as B on val(A.ParticularId)=B.Code " &
                                                       "where A.ParticularName like '%Member'"
            MakeQueryForComp(NewConstr, da)
            da.Fill(ds, "IntangibleAssets1")

            da.SelectCommand.CommandText = "select * from TableRefresh"
            MakeQueryForComp(NewConstr, da)
            da.Fill(ds, "TableRefresh")

        Catch ex As Exception
            ' Any failure stops the remaining fills, but tables already filled stay in ds and are
            ' still compressed and returned below, so a non-empty err is the only sign of a
            ' partial result.
            err = ex.Message
            WriteLog("GetExcel : " & err)
        End Try
        WriteLog("GetExcelWordDataSetIndas_Compress_Global end....")
        Try
            ' Compression has its own Try, so a codec failure yields Nothing with only a log entry
            ' and leaves err as the load set it.
            Return DataSetCodec.CompressDataSet(ds)
        Catch ex As Exception
            WriteLog("GetExcelWordDataSetIndas Compress Global : " & ex.Message)
            Return Nothing
        End Try

    End Function

    ''' <summary>
    ''' A narrower form of the load above. It reads the same shared tables up to the schedules,
    ''' without LinkWhetherTable or the loadtype extras. The company set leaves out TagData,
    ''' DirectorMas, ParticularsNew, the member joins and TableRefresh. The return contract is the
    ''' same: Nothing only for a missing connection or a compression error.
    ''' </summary>
    Public Function GetExcelDataNew2017(ByVal NewConstr As String, ByRef err As String) As Byte()
        WriteLog("GetExcelData started....")
        Dim con As OleDbConnection = Nothing
        If GlobalVar.ht_Con.Item(NewConstr) IsNot Nothing Then
            con = GlobalVar.ht_Con.Item(NewConstr)
        Else
            err = "NoConnectionAvailable"
            Return Nothing
        End If
        err = ""
        Dim ds As New DataSet
        Dim da As OleDbDataAdapter
        Try
            If ds Is Nothing Then
                ds = New DataSet
            End If
            Dim db_ConnectionString As String
            db_ConnectionString = GetDefaultDatabaseConnString(NewConstr)
            Dim ConP As New OleDbConnection(db_ConnectionString)
            da = New OleDbDataAdapter("", ConP)
            da.SelectCommand.CommandText = "Select * from PresentationOld"
            da.Fill(ds, "Presentation")
            da.SelectCommand.CommandText = "Select * from AutoTag"
            da.Fill(ds, "AutoTag")
            da.SelectCommand.CommandText = "Select * from Calculation"
            da.Fill(ds, "Calculation")
            da.SelectCommand.CommandText = "Select * from CustomCal"
            da.Fill(ds, "CustomCal")
            da.SelectCommand.CommandText = "Select * from VTags"
            da.Fill(ds, "VTags")
            da.SelectCommand.CommandText = "Select * from LinkTable where DelFlag = 0"
            da.Fill(ds, "LinkTable")
            da.SelectCommand.CommandText = "Select * from LabelMaster"
            da.Fill(ds, "LabelMaster")
            da.SelectCommand.CommandText = "Select * from NoteAllTags"
            da.Fill(ds, "NoteAllTags")
            da.SelectCommand.CommandText = "Select * from SchedulesIndas"
            da.Fill(ds, "Schedules")

            ' Company tables from here on come through the registered connection, with the same
            ' set, MakeQueryForComp, Fill order per query.
            da = New OleDbDataAdapter("", con)
            MakeQueryForComp(NewConstr, da)
            da.SelectCommand.CommandText = "Select * from FootNotes where DelFlag = 0"
            MakeQueryForComp(NewConstr, da)
            da.Fill(ds, "FootNotes")


            da.SelectCommand.CommandText = "Select * from NewNotesTagging"
            MakeQueryForComp(NewConstr, da)
            da.Fill(ds, "NewNotesTagging")

            da.SelectCommand.CommandText = "Select * from AutoFill"
            MakeQueryForComp(NewConstr, da)
            da.Fill(ds, "AutoFill")

            da.SelectCommand.CommandText = "Select * from DetailsOfShareCapital"
            MakeQueryForComp(NewConstr, da)
            da.Fill(ds, "DetailsOfShareCapital")

            da.SelectCommand.CommandText = "Select * from TypedData"
            MakeQueryForComp(NewConstr, da)
            da.Fill(ds, "TypedData")

            da.SelectCommand.CommandText = "Select * from TangibleAssets"
            MakeQueryForComp(NewConstr, da)
            da.Fill(ds, "TangibleAssets")

            da.SelectCommand.CommandText = "Select * from InTangibleAssets"
            MakeQueryForComp(NewConstr, da)
            da.Fill(ds, "InTangibleAssets")

        Catch ex As Exception
            err = ex.Message
            WriteLog(err)
        End Try
        Try
            Return DataSetCodec.CompressDataSet(ds)
        Catch ex As Exception
            WriteLog(ex.Message)
            Return Nothing
        End Try

    End Function

    ''' <summary>
    ''' Returns an uncompressed DataSet for searching presentation entries. The registered
    ''' connection only gates the call; every query runs on the shared database from
    ''' GetDefaultDatabaseConnString.
    ''' </summary>
    Public Function GetSearchDataset(ByVal NewConstr As String, ByRef err As String) As DataSet
        WriteLog("GetSearchData started....")
        Dim con As OleDbConnection = Nothing
        If GlobalVar.ht_Con.Item(NewConstr) IsNot Nothing Then
            con = GlobalVar.ht_Con.Item(NewConstr)
        Else
            err = "NoConnectionAvailable"
            Return Nothing
        End If
        err = ""
        Dim ds As New DataSet
        Dim da As OleDbDataAdapter
        Try
            Dim db_ConnectionString As String
            db_ConnectionString = GetDefaultDatabaseConnString(NewConstr)
            Dim ConP As New OleDbConnection(db_ConnectionString)
            da = New OleDbDataAdapter("", ConP)
            ' The test is on the resolved connection string, lowercased, so both "INDAS.MDB" and
            ' "indas.mdb" endings take the first branch. Both branches give "Table" the same
            ' fifteen column names, so code reading "Table" works either way; only the second
            ' branch adds "Table1".
            If db_ConnectionString.ToLower.EndsWith("indas.mdb") Or db_ConnectionString.ToLower.EndsWith("newci.mdb") Then ' Presentation is not updated in the indas database
                ' Real Category values are read here, while LineItem and Member are blank
                ' placeholders so the shape matches the other branch.
                da.SelectCommand.CommandText = "Select IsAbstract, Id, Pid, DisplayName, LabelName, Rolename, DataType, ItemType," & _
                                             "Flag_N1, Flag_S2, TableName,'' as LineItem,'' as Member,FullPath,Category" & " from PresentationOld"
                da.Fill(ds, "Table")
            Else
                da.SelectCommand.CommandText = "Select IsAbstract,Id,Pid,DisplayName,LabelName,Rolename,DataType,ItemType,Flag_N1,Flag_S2,TableName,'' as LineItem,'' as Member,FullPath,'' as Category" & " from PresentationOld"
                da.Fill(ds, "Table")
                ' The left join keeps every Presentation row; Flag_N1 and Flag_S2 come from the
                ' PresentationOld row whose id equals oid and are Null when none matches.
                da.SelectCommand.CommandText = "Select a.IsAbstract,a.Id,a.Pid,a.DisplayName,a.LabelName,a.Rolename,a.DataType,a.ItemType," & _
                                             "b.Flag_N1,b.Flag_S2,a.TableName,a.LineItem,a.Member,a.FullPath,'' as Category" & " from Presentation as a left join PresentationOld as b on a.oid=b.id"
                da.Fill(ds, "Table1")
            End If
            ' Enum is read after the branch, so it is present whichever branch ran, provided
            ' nothing before it threw.
            da.SelectCommand.CommandText = "Select * from Enum"
            da.Fill(ds, "Enum")
        Catch ex As Exception
            ' On failure the partly filled DataSet is still returned, with err set.
            err = ex.Message
            WriteLog(err)
        End Try
        Try
            Return ds
        Catch ex As Exception
            WriteLog("GetSearch Dataset : " & ex.Message)
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Returns the PresentationOld columns used for search plus the VideoList table, uncompressed,
    ''' from the shared database; the registered connection only gates the call.
    ''' </summary>
    Public Function GetSearchData(ByVal NewConstr As String, ByRef err As String) As DataSet
        WriteLog("GetSearchData started...")
        Dim con As OleDbConnection = Nothing
        If GlobalVar.ht_Con.Item(NewConstr) IsNot Nothing Then
            con = GlobalVar.ht_Con.Item(NewConstr)
        Else
            err = "NoConnectionAvailable"
            Return Nothing
        End If
        err = ""
        Dim ds As New DataSet
        Try
            If ds Is Nothing Then
                ds = New DataSet
            End If
            Dim db_ConnectionString As String
            db_ConnectionString = GetDefaultDatabaseConnString(NewConstr)
            Dim ConP As New OleDbConnection(db_ConnectionString)
            Dim da As New OleDbDataAdapter("", ConP)
            da.SelectCommand.CommandText = "Select Id,Pid,DisplayName,LabelName,Rolename,DataType,ItemType,Flag_S2,flag_N2," & _
                                            "TableName,IsAbstract,OrderNo from PresentationOld"
            da.Fill(ds, "Table")

            ' A failure here leaves "Table" in the DataSet and sets err, so callers should check
            ' err before relying on "VideoList".
            da.SelectCommand.CommandText = "Select Id,Topics,Summary,Eng_Link,Hindi_link from VideoList"
            da.Fill(ds, "VideoList")

        Catch ex As Exception
            err = ex.Message
            WriteLog(err)
        End Try
        Try
            Return ds
        Catch ex As Exception
            WriteLog("GetSearchData : " & ex.Message)
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Here Presentation and PresentationOld are both loaded under their own names, and "Schedules"
    ''' comes from the company Schedules table instead of the shared SchedulesIndas. It includes
    ''' TagData and the two member join tables. It has no LinkWhetherTable, DirectorMas,
    ''' ParticularsNew or TableRefresh.
    ''' </summary>
    Public Function GetExcelWordDataSetCi_Compress_Global(ByVal NewConstr As String, ByRef err As String) As Byte()
        WriteLog("GetExcelWordDataSetCi_Compress_Global started....")
        Dim con As OleDbConnection = Nothing
        If GlobalVar.ht_Con.Item(NewConstr) IsNot Nothing Then
            con = GlobalVar.ht_Con.Item(NewConstr)
        Else
            err = "NoConnectionAvailable"
            Return Nothing
        End If
        err = ""
        Dim ds As New DataSet
        Dim da As OleDbDataAdapter
        Try
            If ds Is Nothing Then
                ds = New DataSet
            End If
            Dim db_ConnectionString As String
            db_ConnectionString = GetDefaultDatabaseConnString(NewConstr)
            Dim ConP As New OleDbConnection(db_ConnectionString)
            da = New OleDbDataAdapter("", ConP)
            da.SelectCommand.CommandText = "Select * from Presentation"
            da.Fill(ds, "Presentation")
            da.SelectCommand.CommandText = "Select * from PresentationOld"
            da.Fill(ds, "PresentationOld")
            da.SelectCommand.CommandText = "Select * from AutoTag"
            da.Fill(ds, "AutoTag")
            da.SelectCommand.CommandText = "Select * from Calculation"
            da.Fill(ds, "Calculation")
            da.SelectCommand.CommandText = "Select * from CustomCal"
            da.Fill(ds, "CustomCal")
            da.SelectCommand.CommandText = "Select * from VTags"
            da.Fill(ds, "VTags")
            da.SelectCommand.CommandText = "Select * from LinkTable where DelFlag = 0"
            da.Fill(ds, "LinkTable")
            da.SelectCommand.CommandText = "Select * from LabelMaster"
            da.Fill(ds, "LabelMaster")
            da.SelectCommand.CommandText = "select * from NoteAllTags"
            da.Fill(ds, "NoteAllTags")

            ' From here on the company connection is used, with the same set, MakeQueryForComp,
            ' Fill order.
            da = New OleDbDataAdapter("", con)
            MakeQueryForComp(NewConstr, da)
            da.SelectCommand.CommandText = "Select * from FootNotes where DelFlag = 0"
            MakeQueryForComp(NewConstr, da)
            da.Fill(ds, "FootNotes")


            da.SelectCommand.CommandText = "Select * from NewNotesTagging"
            MakeQueryForComp(NewConstr, da)
            da.Fill(ds, "NewNotesTagging")

            da.SelectCommand.CommandText = "Select * from TagData"
            MakeQueryForComp(NewConstr, da)
            da.Fill(ds, "TagData")

            da.SelectCommand.CommandText = "select * from AutoFill"
            MakeQueryForComp(NewConstr, da)
            da.Fill(ds, "AutoFill")

            da.SelectCommand.CommandText = "select * from DetailsOfShareCapital"
            MakeQueryForComp(NewConstr, da)
            da.Fill(ds, "DetailsOfShareCapital")


            da.SelectCommand.CommandText = "select * from TypedData"
            MakeQueryForComp(NewConstr, da)
            da.Fill(ds, "TypedData")

            da.SelectCommand.CommandText = "select * from TangibleAssets"
            MakeQueryForComp(NewConstr, da)
            da.Fill(ds, "TangibleAssets")

            da.SelectCommand.CommandText = "select * from InTangibleAssets"
            MakeQueryForComp(NewConstr, da)
            da.Fill(ds, "InTangibleAssets")

            da.SelectCommand.CommandText = "select * from Schedules"
            MakeQueryForComp(NewConstr, da)
            da.Fill(ds, "Schedules")

            ' This join runs on the company connection, so it needs ParticularsNew there even
            ' though that table is not copied into this DataSet.
            da.SelectCommand.CommandText = "Select A.ParticularName,A.Particulars,A.ParticularId,B.ParentId as Pid from " & _
                                            "TangibleAssets1 as A inner join ParticularsNew as B on val(A.ParticularId)=B.Code " & _
                                            "where A.ParticularName like '%Member'"
            MakeQueryForComp(NewConstr, da)
            da.Fill(ds, "TangibleAssets1")

            da.SelectCommand.CommandText = "Select A.ParticularName,A.Particulars,A.ParticularId,B.ParentId as Pid from " & _
                                                        "InTangibleAssets1 as A inner join ParticularsNew as B on val(A.ParticularId)=B.Code " & _
                                                        "where A.ParticularName like '%Member'"
            MakeQueryForComp(NewConstr, da)
            da.Fill(ds, "IntangibleAssets1")

        Catch ex As Exception
            ' As in the other loaders, tables filled before the failure are still compressed and
            ' returned.
            err = ex.Message
            WriteLog(err)
        End Try
        WriteLog("GetExcelWordDataSetCi_Compress_Global end....")
        Try
            Return DataSetCodec.CompressDataSet(ds)
        Catch ex As Exception
            WriteLog("GetExcelWordDataSetCi Compress_Global : " & ex.Message)
            Return Nothing
        End Try

    End Function

    ''' <summary>
    ''' The same tables as the loader above, minus TagData and the two member join tables; the
    ''' return contract is identical.
    ''' </summary>
    Public Function GetExcelDataNew(ByVal NewConstr As String, ByRef err As String) As Byte()
        WriteLog("GetExcelData started....")
        Dim con As OleDbConnection = Nothing
        If GlobalVar.ht_Con.Item(NewConstr) IsNot Nothing Then
            con = GlobalVar.ht_Con.Item(NewConstr)
        Else
            err = "NoConnectionAvailable"
            Return Nothing
        End If
        err = ""
        Dim ds As New DataSet
        Dim da As OleDbDataAdapter
        Try
            If ds Is Nothing Then
                ds = New DataSet
            End If
            Dim db_ConnectionString As String
            db_ConnectionString = GetDefaultDatabaseConnString(NewConstr)
            Dim ConP As New OleDbConnection(db_ConnectionString)
            da = New OleDbDataAdapter("", ConP)
            da.SelectCommand.CommandText = "Select * from Presentation"
            da.Fill(ds, "Presentation")
            da.SelectCommand.CommandText = "Select * from PresentationOld"
            da.Fill(ds, "PresentationOld")
            da.SelectCommand.CommandText = "Select * from AutoTag"
            da.Fill(ds, "AutoTag")
            da.SelectCommand.CommandText = "Select * from Calculation"
            da.Fill(ds, "Calculation")
            da.SelectCommand.CommandText = "Select * from CustomCal"
            da.Fill(ds, "CustomCal")
            da.SelectCommand.CommandText = "Select * from VTags"
            da.Fill(ds, "VTags")
            da.SelectCommand.CommandText = "Select * from LinkTable where DelFlag = 0"
            da.Fill(ds, "LinkTable")
            da.SelectCommand.CommandText = "Select * from LabelMaster"
            da.Fill(ds, "LabelMaster")
            da.SelectCommand.CommandText = "select * from NoteAllTags"
            da.Fill(ds, "NoteAllTags")

            da = New OleDbDataAdapter("", con)
            MakeQueryForComp(NewConstr, da)
            da.SelectCommand.CommandText = "Select * from FootNotes where DelFlag = 0"
            MakeQueryForComp(NewConstr, da)
            da.Fill(ds, "FootNotes")


            da.SelectCommand.CommandText = "Select * from NewNotesTagging"
            MakeQueryForComp(NewConstr, da)
            da.Fill(ds, "NewNotesTagging")

            da.SelectCommand.CommandText = "select * from AutoFill"
            MakeQueryForComp(NewConstr, da)
            da.Fill(ds, "AutoFill")

            da.SelectCommand.CommandText = "select * from DetailsOfShareCapital"
            MakeQueryForComp(NewConstr, da)
            da.Fill(ds, "DetailsOfShareCapital")


            da.SelectCommand.CommandText = "select * from TypedData"
            MakeQueryForComp(NewConstr, da)
            da.Fill(ds, "TypedData")

            da.SelectCommand.CommandText = "select * from TangibleAssets"
            MakeQueryForComp(NewConstr, da)
            da.Fill(ds, "TangibleAssets")

            da.SelectCommand.CommandText = "select * from InTangibleAssets"
            MakeQueryForComp(NewConstr, da)
            da.Fill(ds, "InTangibleAssets")

            ' Here "Schedules" holds the company Schedules table, whereas the loaders that read
            ' SchedulesIndas put shared rows under the same name.
            da.SelectCommand.CommandText = "select * from Schedules"
            MakeQueryForComp(NewConstr, da)
            da.Fill(ds, "Schedules")

        Catch ex As Exception
            err = ex.Message
            WriteLog(err)
        End Try

        Try
            Return DataSetCodec.CompressDataSet(ds)
        Catch ex As Exception
            WriteLog("GetExcelDataNew :- " & ex.Message)
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Reads TaxElements and TaxElements1 from the company connection only and returns them
    ''' uncompressed. Errors go to err without being logged, and the partly filled DataSet is still
    ''' returned.
    ''' </summary>
    Public Function GetTestDataSetNew(ByVal NewConstr As String, ByRef err As String) As DataSet
        Dim con As OleDbConnection = Nothing
        If GlobalVar.ht_Con.Item(NewConstr) IsNot Nothing Then
            con = GlobalVar.ht_Con.Item(NewConstr)
        Else
            err = "NoConnectionAvailable"
            Return Nothing
        End If
        err = ""
        Dim ds As New DataSet
        Dim da As OleDbDataAdapter
        Try
            If ds Is Nothing Then
                ds = New DataSet
            End If

            da = New OleDbDataAdapter("", con)
            MakeQueryForComp(NewConstr, da)
            da.SelectCommand.CommandText = "Select * from TaxElements"
            MakeQueryForComp(NewConstr, da)
            da.Fill(ds, "TaxElements")

            da.SelectCommand.CommandText = "Select * from TaxElements1"
            MakeQueryForComp(NewConstr, da)
            da.Fill(ds, "TaxElements1")
        Catch ex As Exception
            err = ex.Message
        End Try
        Return ds
    End Function

    ''' <summary>
    ''' Loads type, mobile and email masters and their mappings from the company connection,
    ''' uncompressed. Once the gate passes, the result is never Nothing; failures show only in err.
    ''' </summary>
    Public Function GetTestDataSetNew1(ByVal NewConstr As String, ByRef err As String) As DataSet
        Dim con As OleDbConnection = Nothing
        If GlobalVar.ht_Con.Item(NewConstr) IsNot Nothing Then
            con = GlobalVar.ht_Con.Item(NewConstr)
        Else
            err = "NoConnectionAvailable"
            Return Nothing
        End If
        err = ""
        Dim ds As New DataSet
        Dim da As OleDbDataAdapter
        Try
            If ds Is Nothing Then
                ds = New DataSet
            End If


            da = New OleDbDataAdapter("", con)
            MakeQueryForComp(NewConstr, da)
            ' DelFlag<>1 keeps rows with any other value, but rows where DelFlag is Null are
            ' excluded too, because the comparison is not true for Null.
            da.SelectCommand.CommandText = "Select * from TypeMaster where DelFlag<>1 order by TypeName"
            MakeQueryForComp(NewConstr, da)
            da.Fill(ds, "TypeMaster")


            da.SelectCommand.CommandText = "Select * from MobileMaster where DelFlag<>1"
            MakeQueryForComp(NewConstr, da)
            da.Fill(ds, "MobileMaster")

            ' The left join keeps every mapping row; CName, Mobile and IsValid are Null where
            ' MobileId has no MobileMaster row. Master rows flagged as deleted still join here,
            ' since the join has no DelFlag filter.
            da.SelectCommand.CommandText = "Select A.* ,B.CName, B.Mobile, B.IsValid from MobileMapping as A " & _
            "left join MobileMaster as B on A.MobileId=B.Id"
            MakeQueryForComp(NewConstr, da)
            da.Fill(ds, "MobileMapping")

            da.SelectCommand.CommandText = "Select * from EmailMaster where DelFlag<>1"
            MakeQueryForComp(NewConstr, da)
            da.Fill(ds, "EmailMaster")

            ' The same shape for email: mapping rows are kept, and the master columns are Null
            ' where EmailId matches no EmailMaster row.
            da.SelectCommand.CommandText = "Select A.* ,B.CName, B.Email, B.IsValid from EmailMapping as A " & _
            "left join EmailMaster as B on A.EmailId=B.Id"
            MakeQueryForComp(NewConstr, da)
            da.Fill(ds, "EmailMapping")
        Catch ex As Exception
            err = ex.Message
        End Try

        Return ds
    End Function

    ''' <summary>
    ''' Reads Flag_C2 from the first companyMas row, using NewConstr itself as a connection string
    ''' rather than as a key into GlobalVar.ht_Con. Returns 0 when the table is empty or anything
    ''' throws, since the result is set to 0 before the query.
    ''' </summary>
    Private Function GetDefaultTaxonomy(ByVal NewConstr As String) As Integer
        Try
            GetDefaultTaxonomy = 0
            Dim da As New OleDbDataAdapter("Select Flag_C2 from companyMas", NewConstr)
            Dim dta As New DataTable
            da.Fill(dta)
            For Each dw As DataRow In dta.Rows
                ' Val reads the leading number, so "3" or "3 x" gives 3 and a non-numeric value
                ' gives 0.
                GetDefaultTaxonomy = Val(Glb_Functions.NullCheckString(dw("Flag_C2")))
                ' Returning inside the loop means only one row is read; with several rows, which
                ' one comes first is not fixed, because the query has no ORDER BY.
                Return GetDefaultTaxonomy
            Next
        Catch ex As Exception

        End Try

    End Function

    ''' <summary>
    ''' Returns the trimmed, lowercased Data of the '^^Taxonomy^^' row with the highest YYear, again
    ''' using NewConstr directly as a connection string. Falls back to "ci" when no such row exists
    ''' or the query throws, because that value is assigned before the query.
    ''' </summary>
    Public Function GetApplicableTaxonomy(ByVal NewConstr As String) As String
        Dim dtNotetag As New DataTable
        Dim dsNotetag As New DataSet
        Dim da As OleDbDataAdapter
        Dim sqlStrNotetag As String = ""
        Try
            GetApplicableTaxonomy = "ci"
            da = New OleDbDataAdapter("Select Data from NewNotestagging where ElementName = '^^Taxonomy^^' order by YYear Desc", NewConstr)
            da.Fill(dsNotetag)
            ' Only the first row after sorting is used; rows sharing the top YYear come back in an
            ' order the query does not fix.
            For Each dr As DataRow In dsNotetag.Tables(0).Rows
                GetApplicableTaxonomy = Glb_Functions.NullCheckString(dr("Data")).Trim.ToLower
                Return GetApplicableTaxonomy
            Next
        Catch ex As Exception

        End Try
    End Function

End Class
