' Serves data and maintenance requests for remote callers: as a MarshalByRefObject, RemoteServer
' runs these methods on the server while clients hold a proxy, and the ByRef err string carries
' status back to them. Each data method looks up a cached OleDb connection in GlobalVar.ht_Con,
' keyed by the caller's connection string. It fills one DataSet with shared tables read through a
' connection built from GetDefaultDatabaseConnString and with company tables read through the
' cached connection. The Byte() variants return the DataSet through CompressDataSet.
' RepairDatabase compacts a Jet .mdb file in place under a shared lock, keeping a backup that
' RestoreFromOld puts back on failure.
Imports System
Imports System.Data
Imports System.Data.OleDb
Imports System.Xml.Serialization
Imports System.IO
Imports System.Runtime.Remoting
Imports System.Runtime.Serialization.Formatters.Soap
Imports System.Runtime.Serialization.Formatters.Binary
Imports WebControlCS.DataSetCodec
Partial Public Class RemoteServer
    Inherits MarshalByRefObject
    Implements IDisposable

    ''' <summary>
    ''' Returns the DataSet itself rather than bytes, and it is the XBRL loader that adds Rate and a
    ''' PNme label column to the asset queries and also loads a ParticularsNew lookup table. An
    ''' unknown connection key returns Nothing with err set to "NoConnectionAvailable". A failure
    ''' inside the Try returns the DataSet holding whatever tables were filled before the failing
    ''' query, with err holding the exception message, so callers must check err and not just test
    ''' for Nothing.
    ''' </summary>
    Public Function GetWordDataSetXBRL(ByVal NewConstr As String, ByRef err As String) As DataSet
        Dim con As OleDbConnection = Nothing
        If GlobalVar.ht_Con(NewConstr) IsNot Nothing Then
            con = CType(GlobalVar.ht_Con(NewConstr), OleDbConnection)
        Else
            err = "NoConnectionAvailable"
            Return Nothing
        End If
        err = ""
        Dim da As New OleDbDataAdapter("", con)
        Dim ds As New DataSet
        Try
            If ds Is Nothing Then
                ds = New DataSet
            End If
            ' VTags, Presentation, PresentationOld, LabelMaster and NoteAllTags come from the
            ' default database. defCon is never opened here; Fill opens a closed connection for
            ' each query and closes it again afterwards, so the cached company connection is not
            ' involved in these reads.
            Dim defConStr As String = GetDefaultDatabaseConnString(NewConstr)
            Dim defCon As New OleDbConnection(defConStr)
            da = New OleDbDataAdapter("", defCon)
            da.SelectCommand.CommandText = "Select * from VTags"
            da.Fill(ds, "VTags")
            da.SelectCommand.CommandText = "Select * from Presentation"
            da.Fill(ds, "Presentation")
            da.SelectCommand.CommandText = "Select * from PresentationOld"
            da.Fill(ds, "PresentationOld")
            da.SelectCommand.CommandText = "Select * from LabelMaster"
            da.Fill(ds, "LabelMaster")
            da.SelectCommand.CommandText = "select * from NoteAllTags"
            da.Fill(ds, "NoteAllTags")
            ' From here on the queries run against the cached company connection. MakeQueryForComp
            ' receives the adapter after CommandText is set and before Fill, so keep that order
            ' when adding or editing queries.
            da = New OleDbDataAdapter("", con)
            da.SelectCommand.CommandText = "Select * from NewNotesTagging"
            MakeQueryForComp(NewConstr, da)
            da.Fill(ds, "NewNotesTagging")
            da.SelectCommand.CommandText = "Select * from FootNotes where DelFlag = 0"
            MakeQueryForComp(NewConstr, da)
            da.Fill(ds, "FootNotes")
            ' Keeps only rows whose ParticularName ends in "Member": "LandMember" matches,
            ' "MemberLand" does not. The join compares the number val() reads from the text
            ' ParticularId with B.Code, so an id of "12" meets Code 12, and an id with no leading
            ' digits reads as 0. With Jet's + operator, a Null Flag3 makes the whole PNme Null.
            da.SelectCommand.CommandText = "Select A.ParticularName,A.Particulars,A.ParticularId,A.Rate,B.ParentId as Pid,(B.ActualName + ' ' + B.Flag3) as PNme from TangibleAssets as A inner join ParticularsNew as B on val(A.ParticularId)=B.Code where A.ParticularName like '%Member'"
            MakeQueryForComp(NewConstr, da)
            da.Fill(ds, "TangibleAssets")
            da.SelectCommand.CommandText = "Select A.ParticularName,A.Particulars,A.ParticularId,A.Rate,B.ParentId as Pid,(B.ActualName + ' ' + B.Flag3) as PNme from TangibleAssets1 as A inner join ParticularsNew as B on val(A.ParticularId)=B.Code where A.ParticularName like '%Member'"
            MakeQueryForComp(NewConstr, da)
            da.Fill(ds, "TangibleAssets1")
            da.SelectCommand.CommandText = "Select A.ParticularName,A.Particulars,A.ParticularId,A.Rate,B.ParentId as Pid,(B.ActualName + ' ' + B.Flag3) as PNme from InTangibleAssets as A inner join ParticularsNew as B on val(A.ParticularId)=B.Code where A.ParticularName like '%Member'"
            MakeQueryForComp(NewConstr, da)
            da.Fill(ds, "IntangibleAssets")
            da.SelectCommand.CommandText = "Select A.ParticularName,A.Particulars,A.ParticularId,A.Rate,B.ParentId as Pid,(B.ActualName + ' ' + B.Flag3) as PNme from InTangibleAssets1 as A inner join ParticularsNew as B on val(A.ParticularId)=B.Code where A.ParticularName like '%Member'"
            MakeQueryForComp(NewConstr, da)
            da.Fill(ds, "IntangibleAssets1")
            ' Loads all of ParticularsNew but only its PNme and Code columns, giving a
            ' Code-to-label lookup next to the filtered asset tables.
            da.SelectCommand.CommandText = "Select (ActualName + ' ' + Flag3) as PNme,Code from ParticularsNew"
            MakeQueryForComp(NewConstr, da)
            da.Fill(ds, "ParticularsNew")
        Catch ex As Exception
            err = ex.Message
        End Try
        Return ds
    End Function

    ''' <summary>
    ''' Uses the same connection handling and default-database tables as GetWordDataSetXBRL, but the
    ''' asset queries omit Rate and PNme and no ParticularsNew table is loaded. The result is the
    ''' compressed DataSet. A query failure still compresses and returns the partial DataSet with
    ''' err set. A compression failure is written to the log and returns Nothing, leaving err as it
    ''' was.
    ''' </summary>
    Public Function GetWordDataXBRL(ByVal NewConstr As String, ByRef err As String) As Byte()
        Dim con As OleDbConnection = Nothing
        If GlobalVar.ht_Con(NewConstr) IsNot Nothing Then
            con = CType(GlobalVar.ht_Con(NewConstr), OleDbConnection)
        Else
            err = "NoConnectionAvailable"
            Return Nothing
        End If
        err = ""
        Dim da As New OleDbDataAdapter("", con)
        Dim ds As New DataSet
        Try
            If ds Is Nothing Then
                ds = New DataSet
            End If
            Dim defConStr As String = GetDefaultDatabaseConnString(NewConstr)
            Dim defCon As New OleDbConnection(defConStr)
            da = New OleDbDataAdapter("", defCon)
            da.SelectCommand.CommandText = "Select * from VTags"
            da.Fill(ds, "VTags")
            da.SelectCommand.CommandText = "Select * from Presentation"
            da.Fill(ds, "Presentation")
            da.SelectCommand.CommandText = "Select * from PresentationOld"
            da.Fill(ds, "PresentationOld")
            da.SelectCommand.CommandText = "Select * from LabelMaster"
            da.Fill(ds, "LabelMaster")
            da.SelectCommand.CommandText = "select * from NoteAllTags"
            da.Fill(ds, "NoteAllTags")
            da = New OleDbDataAdapter("", con)
            da.SelectCommand.CommandText = "Select * from NewNotesTagging"
            MakeQueryForComp(NewConstr, da)
            da.Fill(ds, "NewNotesTagging")
            da.SelectCommand.CommandText = "Select * from FootNotes where DelFlag = 0"
            MakeQueryForComp(NewConstr, da)
            da.Fill(ds, "FootNotes")
            ' These asset queries select four columns without Rate and PNme, so readers of this
            ' byte payload get a narrower schema than GetWordDataSetXBRL provides.
            da.SelectCommand.CommandText = "Select A.ParticularName,A.Particulars,A.ParticularId,B.ParentId as Pid from TangibleAssets as A inner join ParticularsNew as B on val(A.ParticularId)=B.Code where A.ParticularName like '%Member'"
            MakeQueryForComp(NewConstr, da)
            da.Fill(ds, "TangibleAssets")
            da.SelectCommand.CommandText = "Select A.ParticularName,A.Particulars,A.ParticularId,B.ParentId as Pid from TangibleAssets1 as A inner join ParticularsNew as B on val(A.ParticularId)=B.Code where A.ParticularName like '%Member'"
            MakeQueryForComp(NewConstr, da)
            da.Fill(ds, "TangibleAssets1")
            da.SelectCommand.CommandText = "Select A.ParticularName,A.Particulars,A.ParticularId,B.ParentId as Pid from InTangibleAssets as A inner join ParticularsNew as B on val(A.ParticularId)=B.Code where A.ParticularName like '%Member'"
            MakeQueryForComp(NewConstr, da)
            da.Fill(ds, "IntangibleAssets")
            da.SelectCommand.CommandText = "Select A.ParticularName,A.Particulars,A.ParticularId,B.ParentId as Pid from InTangibleAssets1 as A inner join ParticularsNew as B on val(A.ParticularId)=B.Code where A.ParticularName like '%Member'"
            MakeQueryForComp(NewConstr, da)
            da.Fill(ds, "IntangibleAssets1")
        Catch ex As Exception
            err = ex.Message
        End Try
        ' Compression has its own Try, so a failure is logged under this method's name and the
        ' caller receives Nothing instead of an exception.
        Try
            Return CompressDataSet(ds)
        Catch ex As Exception
            WriteLog("GetWordDataXBRL :- " & ex.Message)
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Differs from GetWordDataSetXBRL only in the default-database part. PresentationOld is read
    ''' into a table named Presentation, and no separate PresentationOld table is created. Code that
    ''' reads ds.Tables("Presentation") therefore gets the older rows when it calls this method.
    ''' </summary>
    Public Function GetWordDataSetXBRL2017(ByVal NewConstr As String, ByRef err As String) As DataSet
        Dim con As OleDbConnection = Nothing
        If GlobalVar.ht_Con(NewConstr) IsNot Nothing Then
            con = CType(GlobalVar.ht_Con(NewConstr), OleDbConnection)
        Else
            err = "NoConnectionAvailable"
            Return Nothing
        End If
        err = ""
        Dim da As New OleDbDataAdapter("", con)
        Dim ds As New DataSet
        Try
            If ds Is Nothing Then
                ds = New DataSet
            End If
            Dim defConStr As String = GetDefaultDatabaseConnString(NewConstr)
            Dim defCon As New OleDbConnection(defConStr)
            da = New OleDbDataAdapter("", defCon)
            da.SelectCommand.CommandText = "Select * from VTags"
            da.Fill(ds, "VTags")
            ' The table key stays "Presentation" while the source is PresentationOld, so consumers
            ' look the rows up under the same name in both loaders.
            da.SelectCommand.CommandText = "Select * from PresentationOld"
            da.Fill(ds, "Presentation")
            da.SelectCommand.CommandText = "Select * from LabelMaster"
            da.Fill(ds, "LabelMaster")
            da.SelectCommand.CommandText = "select * from NoteAllTags"
            da.Fill(ds, "NoteAllTags")
            da = New OleDbDataAdapter("", con)
            da.SelectCommand.CommandText = "Select * from NewNotesTagging"
            MakeQueryForComp(NewConstr, da)
            da.Fill(ds, "NewNotesTagging")
            da.SelectCommand.CommandText = "Select * from FootNotes where DelFlag = 0"
            MakeQueryForComp(NewConstr, da)
            da.Fill(ds, "FootNotes")
            da.SelectCommand.CommandText = "Select A.ParticularName,A.Particulars,A.ParticularId,A.Rate,B.ParentId as Pid,(B.ActualName + ' ' + B.Flag3) as PNme from TangibleAssets as A inner join ParticularsNew as B on val(A.ParticularId)=B.Code where A.ParticularName like '%Member'"
            MakeQueryForComp(NewConstr, da)
            da.Fill(ds, "TangibleAssets")
            da.SelectCommand.CommandText = "Select A.ParticularName,A.Particulars,A.ParticularId,A.Rate,B.ParentId as Pid,(B.ActualName + ' ' + B.Flag3) as PNme from TangibleAssets1 as A inner join ParticularsNew as B on val(A.ParticularId)=B.Code where A.ParticularName like '%Member'"
            MakeQueryForComp(NewConstr, da)
            da.Fill(ds, "TangibleAssets1")
            da.SelectCommand.CommandText = "Select A.ParticularName,A.Particulars,A.ParticularId,A.Rate,B.ParentId as Pid,(B.ActualName + ' ' + B.Flag3) as PNme from InTangibleAssets as A inner join ParticularsNew as B on val(A.ParticularId)=B.Code where A.ParticularName like '%Member'"
            MakeQueryForComp(NewConstr, da)
            da.Fill(ds, "IntangibleAssets")
            da.SelectCommand.CommandText = "Select A.ParticularName,A.Particulars,A.ParticularId,A.Rate,B.ParentId as Pid,(B.ActualName + ' ' + B.Flag3) as PNme from InTangibleAssets1 as A inner join ParticularsNew as B on val(A.ParticularId)=B.Code where A.ParticularName like '%Member'"
            MakeQueryForComp(NewConstr, da)
            da.Fill(ds, "IntangibleAssets1")
            da.SelectCommand.CommandText = "Select (ActualName + ' ' + Flag3) as PNme,Code from ParticularsNew"
            MakeQueryForComp(NewConstr, da)
            da.Fill(ds, "ParticularsNew")
        Catch ex As Exception
            err = ex.Message
        End Try
        Return ds
    End Function

    ''' <summary>
    ''' Byte-array counterpart of GetWordDataSetXBRL2017. It uses the narrower four-column asset
    ''' queries of GetWordDataXBRL and loads no ParticularsNew table. Compression errors are logged
    ''' under this method's name and return Nothing.
    ''' </summary>
    Public Function GetWordDataXBRL2017(ByVal NewConstr As String, ByRef err As String) As Byte()
        Dim con As OleDbConnection = Nothing
        If GlobalVar.ht_Con(NewConstr) IsNot Nothing Then
            con = CType(GlobalVar.ht_Con(NewConstr), OleDbConnection)
        Else
            err = "NoConnectionAvailable"
            Return Nothing
        End If
        err = ""
        Dim da As New OleDbDataAdapter("", con)
        Dim ds As New DataSet
        Try
            If ds Is Nothing Then
                ds = New DataSet
            End If
            Dim defConStr As String = GetDefaultDatabaseConnString(NewConstr)
            Dim defCon As New OleDbConnection(defConStr)
            da = New OleDbDataAdapter("", defCon)
            da.SelectCommand.CommandText = "Select * from VTags"
            da.Fill(ds, "VTags")
            da.SelectCommand.CommandText = "Select * from PresentationOld"
            da.Fill(ds, "Presentation")
            da.SelectCommand.CommandText = "Select * from LabelMaster"
            da.Fill(ds, "LabelMaster")
            da.SelectCommand.CommandText = "select * from NoteAllTags"
            da.Fill(ds, "NoteAllTags")
            da = New OleDbDataAdapter("", con)
            da.SelectCommand.CommandText = "Select * from NewNotesTagging"
            MakeQueryForComp(NewConstr, da)
            da.Fill(ds, "NewNotesTagging")
            da.SelectCommand.CommandText = "Select * from FootNotes where DelFlag = 0"
            MakeQueryForComp(NewConstr, da)
            da.Fill(ds, "FootNotes")
            da.SelectCommand.CommandText = "Select A.ParticularName,A.Particulars,A.ParticularId,B.ParentId as Pid from TangibleAssets as A inner join ParticularsNew as B on val(A.ParticularId)=B.Code where A.ParticularName like '%Member'"
            MakeQueryForComp(NewConstr, da)
            da.Fill(ds, "TangibleAssets")
            da.SelectCommand.CommandText = "Select A.ParticularName,A.Particulars,A.ParticularId,B.ParentId as Pid from TangibleAssets1 as A inner join ParticularsNew as B on val(A.ParticularId)=B.Code where A.ParticularName like '%Member'"
            MakeQueryForComp(NewConstr, da)
            da.Fill(ds, "TangibleAssets1")
            da.SelectCommand.CommandText = "Select A.ParticularName,A.Particulars,A.ParticularId,B.ParentId as Pid from InTangibleAssets as A inner join ParticularsNew as B on val(A.ParticularId)=B.Code where A.ParticularName like '%Member'"
            MakeQueryForComp(NewConstr, da)
            da.Fill(ds, "IntangibleAssets")
            da.SelectCommand.CommandText = "Select A.ParticularName,A.Particulars,A.ParticularId,B.ParentId as Pid from InTangibleAssets1 as A inner join ParticularsNew as B on val(A.ParticularId)=B.Code where A.ParticularName like '%Member'"
            MakeQueryForComp(NewConstr, da)
            da.Fill(ds, "IntangibleAssets1")
        Catch ex As Exception
            err = ex.Message
        End Try
        Try
            Return CompressDataSet(ds)
        Catch ex As Exception
            WriteLog("GetWordDataXBRL2017 :- " & ex.Message)
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Reads only VTags from the default database. Presentation, LabelMaster and NoteAllTags are
    ''' read through the company connection, each after MakeQueryForComp, whereas the XBRL loaders
    ''' read them from the default database. No asset tables and no ParticularsNew table are
    ''' included.
    ''' </summary>
    Public Function GetWordDataSet(ByVal NewConstr As String, ByRef err As String) As DataSet
        Dim con As OleDbConnection = Nothing
        If GlobalVar.ht_Con(NewConstr) IsNot Nothing Then
            con = CType(GlobalVar.ht_Con(NewConstr), OleDbConnection)
        Else
            err = "NoConnectionAvailable"
            Return Nothing
        End If
        err = ""
        Dim da As New OleDbDataAdapter("", con)
        Dim ds As New DataSet
        Try
            If ds Is Nothing Then
                ds = New DataSet
            End If
            Dim defConStr As String = GetDefaultDatabaseConnString(NewConstr)
            Dim defCon As New OleDbConnection(defConStr)
            da = New OleDbDataAdapter("", defCon)
            da.SelectCommand.CommandText = "Select * from VTags"
            da.Fill(ds, "VTags")
            ' Switches to the company connection after VTags, and every later query here passes
            ' through MakeQueryForComp.
            da = New OleDbDataAdapter("", con)
            da.SelectCommand.CommandText = "Select * from Presentation"
            MakeQueryForComp(NewConstr, da)
            da.Fill(ds, "Presentation")
            da.SelectCommand.CommandText = "Select * from NewNotesTagging"
            MakeQueryForComp(NewConstr, da)
            da.Fill(ds, "NewNotesTagging")
            da.SelectCommand.CommandText = "Select * from FootNotes where DelFlag = 0"
            MakeQueryForComp(NewConstr, da)
            da.Fill(ds, "FootNotes")
            da.SelectCommand.CommandText = "Select * from LabelMaster"
            MakeQueryForComp(NewConstr, da)
            da.Fill(ds, "LabelMaster")
            da.SelectCommand.CommandText = "select * from NoteAllTags"
            MakeQueryForComp(NewConstr, da)
            da.Fill(ds, "NoteAllTags")
        Catch ex As Exception
            err = ex.Message
        End Try
        Return ds
    End Function

    ''' <summary>
    ''' Reads the same tables from the same sources as GetWordDataSet and returns them compressed.
    ''' The CompressDataSet call is outside any Try here, so an exception from it reaches the remote
    ''' caller instead of being logged.
    ''' </summary>
    Public Function GetWordData(ByVal NewConstr As String, ByRef err As String) As Byte()
        Dim con As OleDbConnection = Nothing
        If GlobalVar.ht_Con(NewConstr) IsNot Nothing Then
            con = CType(GlobalVar.ht_Con(NewConstr), OleDbConnection)
        Else
            err = "NoConnectionAvailable"
            Return Nothing
        End If
        err = ""
        Dim da As New OleDbDataAdapter("", con)
        Dim ds As New DataSet
        Try
            If ds Is Nothing Then
                ds = New DataSet
            End If
            Dim defConStr As String = GetDefaultDatabaseConnString(NewConstr)
            Dim defCon As New OleDbConnection(defConStr)
            da = New OleDbDataAdapter("", defCon)
            da.SelectCommand.CommandText = "Select * from VTags"
            da.Fill(ds, "VTags")
            da = New OleDbDataAdapter("", con)
            da.SelectCommand.CommandText = "Select * from Presentation"
            MakeQueryForComp(NewConstr, da)
            da.Fill(ds, "Presentation")
            da.SelectCommand.CommandText = "Select * from NewNotesTagging"
            MakeQueryForComp(NewConstr, da)
            da.Fill(ds, "NewNotesTagging")
            da.SelectCommand.CommandText = "Select * from FootNotes where DelFlag = 0"
            MakeQueryForComp(NewConstr, da)
            da.Fill(ds, "FootNotes")
            da.SelectCommand.CommandText = "Select * from LabelMaster"
            MakeQueryForComp(NewConstr, da)
            da.Fill(ds, "LabelMaster")
            da.SelectCommand.CommandText = "select * from NoteAllTags"
            MakeQueryForComp(NewConstr, da)
            da.Fill(ds, "NoteAllTags")
        Catch ex As Exception
            err = ex.Message
        End Try
        Return CompressDataSet(ds)
    End Function

    ''' <summary>
    ''' Reads the Vouchers and VoucherDetail rows with DelFlag = 0 straight through the company
    ''' connection. Unlike the other loaders, it neither uses the default database nor calls
    ''' MakeQueryForComp, so both queries run exactly as written. It returns the compressed DataSet,
    ''' which is partial if a query failed, with err set.
    ''' </summary>
    Public Function GetVoucherData(ByVal NewConstr As String, ByRef err As String) As Byte()
        Dim con As OleDbConnection = Nothing
        If GlobalVar.ht_Con(NewConstr) IsNot Nothing Then
            con = CType(GlobalVar.ht_Con(NewConstr), OleDbConnection)
        Else
            err = "NoConnectionAvailable"
            Return Nothing
        End If
        err = ""
        Dim da As New OleDbDataAdapter("", con)
        Dim ds As New DataSet
        Try
            If ds Is Nothing Then
                ds = New DataSet
            End If
            da.SelectCommand.CommandText = "Select * from Vouchers where DelFlag = 0"
            da.Fill(ds, "Vouchers")
            da.SelectCommand.CommandText = "Select * from VoucherDetail where DelFlag = 0"
            da.Fill(ds, "VoucherDetail")
        Catch ex As Exception
            err = ex.Message
        End Try
        Return CompressDataSet(ds)
    End Function

    ''' <summary>
    ''' Compacts the company database file Cmp in place. Year 2011 uses the Database folder under
    ''' the startup path; any other year uses Database(year), so yYear 2015 gives
    ''' Database(2015)\Cmp. The sequence is: check the paths, trial-open the file, copy it to
    ''' TempDatabase\Temp1.mdb and to an Old-prefixed backup, delete the original, compact the temp
    ''' copy back to the original path, then remove the temp folder and the backup. It returns True
    ''' with a success text in err, or False with the reason.
    ''' </summary>
    Public Function RepairDatabase(ByVal Cmp As String, ByRef err As String, ByVal yYear As Integer) As Boolean
        err = ""
        ' RepairLock is Shared, so repairs from every RemoteServer instance in the process run one
        ' at a time and never use the single TempDatabase folder together. Returning from inside
        ' the block still releases the lock.
        SyncLock RepairLock
        Try
            If yYear = 2011 Then
                Dim dbPath As String = Application.StartupPath & "\Database\" & Cmp
                ' Both checks are needed because the backup path is built as "Old" & Cmp, which
                ' differs from the database path. A Cmp such as "..\x.mdb" resolves outside
                ' Database and is rejected before any file is touched.
                If Not IsInsideFolder(Application.StartupPath & "\Database", dbPath) OrElse Not IsInsideFolder(Application.StartupPath & "\Database", Application.StartupPath & "\Database\Old" & Cmp) Then
                    err = "Problem in repairing Database" & vbCrLf & "Invalid database name"
                    Return False
                End If
                ' The trial open throws into the outer Catch when the file is missing or will not
                ' open with these settings. That happens before the original is copied or deleted.
                Dim testCon As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;user id=admin;Jet OLEDB:Database Password=DB_PASSWORD;Data Source=" & dbPath)
                testCon.Open()
                testCon.Close()
                ' A leftover TempDatabase folder is deleted and recreated so Temp1.mdb starts in
                ' an empty folder. Both branches then run the same copy, delete and compact steps.
                If Directory.Exists(Application.StartupPath & "\TempDatabase") Then
                    Try
                        Directory.Delete(Application.StartupPath & "\TempDatabase", True)
                        Directory.CreateDirectory(Application.StartupPath & "\TempDatabase")
                        File.Copy(dbPath, Application.StartupPath & "\TempDatabase\Temp1.mdb", True)
                        ' The Old copy becomes the only backup once the original is deleted on the
                        ' next line, so it must be written first for RestoreFromOld to have
                        ' something to copy back.
                        File.Copy(dbPath, Application.StartupPath & "\Database\Old" & Cmp, True)
                        File.Delete(dbPath)
                        Dim jro As New JRO.JetEngine()
                        ' JRO CompactDatabase writes a new compacted file at the original path
                        ' from Temp1.mdb. It requires that the destination not exist, which is why
                        ' the original was deleted first. Engine Type=5 makes the output use the
                        ' Jet 4.x format.
                        jro.CompactDatabase("Provider=Microsoft.Jet.OLEDB.4.0;user id=admin;Jet OLEDB:Database Password=DB_PASSWORD;Data Source=" & Application.StartupPath & "\TempDatabase\Temp1.mdb", "Provider=Microsoft.Jet.OLEDB.4.0;user id=admin;Jet OLEDB:Database Password=DB_PASSWORD;Data Source=" & dbPath & ";Jet OLEDB:Engine Type=5")
                        Directory.Delete(Application.StartupPath & "\TempDatabase", True)
                        File.Delete(Application.StartupPath & "\Database\Old" & Cmp)
                    Catch ex As Exception
                        ' RestoreFromOld copies the backup back only when no file is left at
                        ' dbPath. If compaction throws and no output file exists, the backup is
                        ' restored. If the final cleanup throws, the compacted file stays in
                        ' place, the Old copy remains on disk, and the method still reports
                        ' failure.
                        RestoreFromOld(dbPath, Application.StartupPath & "\Database\Old" & Cmp)
                        err = "Problem in repairing Database" & vbCrLf & ex.Message
                        Return False
                    End Try
                    err = "Database Repaired Successfully"
                    Return True
                End If
                ' When no leftover TempDatabase folder exists, the folder is simply created. The
                ' steps and the rollback match the branch above.
                Try
                    Directory.CreateDirectory(Application.StartupPath & "\TempDatabase")
                    File.Copy(dbPath, Application.StartupPath & "\TempDatabase\Temp1.mdb", True)
                    File.Copy(dbPath, Application.StartupPath & "\Database\Old" & Cmp, True)
                    File.Delete(dbPath)
                    Dim jro As New JRO.JetEngine()
                    jro.CompactDatabase("Provider=Microsoft.Jet.OLEDB.4.0;user id=admin;Jet OLEDB:Database Password=DB_PASSWORD;Data Source=" & Application.StartupPath & "\TempDatabase\Temp1.mdb", "Provider=Microsoft.Jet.OLEDB.4.0;user id=admin;Jet OLEDB:Database Password=DB_PASSWORD;Data Source=" & dbPath & ";Jet OLEDB:Engine Type=5")
                    Directory.Delete(Application.StartupPath & "\TempDatabase", True)
                    File.Delete(Application.StartupPath & "\Database\Old" & Cmp)
                Catch ex As Exception
                    RestoreFromOld(dbPath, Application.StartupPath & "\Database\Old" & Cmp)
                    err = "Problem in repairing Database" & vbCrLf & ex.Message
                    Return False
                End Try
                err = "Database Repaired Successfully"
                Return True
            End If
            ' Every year other than 2011 repeats the same sequence inside a Database(year) folder.
            ' The path checks, the trial open and the rollback all use that folder.
            Dim yearDbPath As String = Application.StartupPath & "\Database(" & yYear.ToString() & ")\" & Cmp
            If Not IsInsideFolder(Application.StartupPath & "\Database(" & yYear.ToString() & ")", yearDbPath) OrElse Not IsInsideFolder(Application.StartupPath & "\Database(" & yYear.ToString() & ")", Application.StartupPath & "\Database(" & yYear.ToString() & ")\Old" & Cmp) Then
                err = "Problem in repairing Database" & vbCrLf & "Invalid database name"
                Return False
            End If
            Dim yearCon As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;user id=admin;Jet OLEDB:Database Password=DB_PASSWORD;Data Source=" & yearDbPath)
            yearCon.Open()
            yearCon.Close()
            GC.Collect()
            If Directory.Exists(Application.StartupPath & "\TempDatabase") Then
                Try
                    Directory.Delete(Application.StartupPath & "\TempDatabase", True)
                    Directory.CreateDirectory(Application.StartupPath & "\TempDatabase")
                    File.Copy(yearDbPath, Application.StartupPath & "\TempDatabase\Temp1.mdb", True)
                    File.Copy(yearDbPath, Application.StartupPath & "\Database(" & yYear.ToString() & ")\Old" & Cmp, True)
                    File.Delete(yearDbPath)
                    Dim jro As New JRO.JetEngine()
                    jro.CompactDatabase("Provider=Microsoft.Jet.OLEDB.4.0;user id=admin;Jet OLEDB:Database Password=DB_PASSWORD;Data Source=" & Application.StartupPath & "\TempDatabase\Temp1.mdb", "Provider=Microsoft.Jet.OLEDB.4.0;user id=admin;Jet OLEDB:Database Password=DB_PASSWORD;Data Source=" & yearDbPath & ";Jet OLEDB:Engine Type=5")
                    Directory.Delete(Application.StartupPath & "\TempDatabase", True)
                    File.Delete(Application.StartupPath & "\Database(" & yYear.ToString() & ")\Old" & Cmp)
                Catch ex As Exception
                    RestoreFromOld(yearDbPath, Application.StartupPath & "\Database(" & yYear.ToString() & ")\Old" & Cmp)
                    err = "Problem in repairing Database" & vbCrLf & ex.Message
                    Return False
                End Try
                err = "Database Repaired Successfully"
                Return True
            End If
            Try
                Directory.CreateDirectory(Application.StartupPath & "\TempDatabase")
                File.Copy(yearDbPath, Application.StartupPath & "\TempDatabase\Temp1.mdb", True)
                File.Copy(yearDbPath, Application.StartupPath & "\Database(" & yYear.ToString() & ")\Old" & Cmp, True)
                File.Delete(yearDbPath)
                Dim jro As New JRO.JetEngine()
                jro.CompactDatabase("Provider=Microsoft.Jet.OLEDB.4.0;user id=admin;Jet OLEDB:Database Password=DB_PASSWORD;Data Source=" & Application.StartupPath & "\TempDatabase\Temp1.mdb", "Provider=Microsoft.Jet.OLEDB.4.0;user id=admin;Jet OLEDB:Database Password=DB_PASSWORD;Data Source=" & yearDbPath & ";Jet OLEDB:Engine Type=5")
                Directory.Delete(Application.StartupPath & "\TempDatabase", True)
                File.Delete(Application.StartupPath & "\Database(" & yYear.ToString() & ")\Old" & Cmp)
            Catch ex As Exception
                RestoreFromOld(yearDbPath, Application.StartupPath & "\Database(" & yYear.ToString() & ")\Old" & Cmp)
                err = "Problem in repairing Database" & vbCrLf & ex.Message
                Return False
            End Try
            err = "Database Repaired Successfully"
            Return True
        Catch ex As Exception
            err = "Problem in repairing Database" & vbCrLf & ex.Message
            Return False
        End Try
        End SyncLock
    End Function

    ''' <summary>
    ''' This lock is Shared across all instances. It serializes RepairDatabase's work on
    ''' TempDatabase and on the database folders.
    ''' </summary>
    Private Shared ReadOnly RepairLock As New Object()

    ''' <summary>Puts the Old copy back when a failed repair left no database at dbPath.</summary>
    Private Shared Sub RestoreFromOld(ByVal dbPath As String, ByVal oldPath As String)
        ' Does nothing when dbPath already exists, so a file that survived or was already
        ' rewritten is never replaced by the backup. File.Copy without overwrite is used here.
        If Not File.Exists(dbPath) AndAlso File.Exists(oldPath) Then File.Copy(oldPath, dbPath)
    End Sub

    Private Shared Function IsInsideFolder(ByVal baseDir As String, ByVal candidate As String) As Boolean
        ' Normalizes the base to its full path ending in exactly one separator, so
        ' "C:\App\Database" becomes "C:\App\Database\". A sibling path such as
        ' "C:\App\Database2\x.mdb" then fails the prefix test.
        Dim root As String = Path.GetFullPath(baseDir).TrimEnd(Path.DirectorySeparatorChar, Path.AltDirectorySeparatorChar) & Path.DirectorySeparatorChar
        ' GetFullPath resolves "." and ".." segments, so "C:\App\Database\..\x.mdb" becomes
        ' "C:\App\x.mdb" and the check returns False.
        Dim full As String = Path.GetFullPath(candidate)
        ' The ordinal comparison ignores case, matching Windows file names, where "database" and
        ' "Database" name the same folder.
        Return full.StartsWith(root, StringComparison.OrdinalIgnoreCase)
    End Function

#Region " IDisposable Support "
    ' To detect redundant calls

    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        If Not Me.disposedValue Then
        End If
        ' Marks the instance as disposed. A repeated call only sets the flag again.
        Me.disposedValue = True
    End Sub

    ''' <summary>
    ''' Runs the disposing overload with True, then tells the runtime not to call a finalizer for
    ''' this instance.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
#End Region
End Class
