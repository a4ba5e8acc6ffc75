' Builds DataSets by combining tables from two Jet databases. One is a shared default database
' under the application's Database folder, chosen from the year in the company path and the
' applicable taxonomy. The other is the company database, whose open connection is looked up in
' GlobalVar.ht_Con using the company path as the key. GetDefaultDatabaseConnString picks the
' default file, and each loader first checks the connection cache, then fills named tables one
' after another on a single adapter per database. A missing connection returns Nothing with err
' set to "NoConnectionAvailable", while a failing query leaves err holding the exception message
' and returns whatever tables were filled before it. Because the class inherits
' MarshalByRefObject, these methods can be called by reference across a remoting boundary.
Imports System.Runtime.Remoting.Channels
Imports System.Runtime.Remoting.Channels.Http
Imports System.Runtime.Remoting

Imports System.IO.StringReader
Imports System.IO
Imports System.Data.OleDb
Imports System.Web.Mail
Imports System.Web.HttpServerUtility
Imports System.Security.Cryptography
Imports System.Math
Imports Microsoft.VisualBasic
Imports System.Windows.Forms
Imports WebControlCS
Imports CDO
Imports System.Xml.XPath
Imports CrystalDecisions.ReportSource
Imports CrystalDecisions.CrystalReports
Imports CrystalDecisions.Shared
Imports Crystal = CrystalDecisions.CrystalReports.Engine
Imports System.Data.Odbc
Imports ionic.Zip
Imports System.Xml.Serialization
Imports Express
Partial Public Class RemoteServer : Inherits MarshalByRefObject
    Implements IDisposable


    ''' <summary>
    ''' Derives the default database from the folder that holds the company file, so NewConstr must
    ''' be a backslash path whose second-to-last segment looks like "Database(2018)". Any parse or
    ''' lookup failure falls through to the catch blocks and keeps the last connection string
    ''' assigned, which starts as Default.mdb.
    ''' </summary>
    Private Function GetDefaultDatabaseConnString(ByVal NewConstr As String) As String
        Dim connectionstring As String = "Provider=Microsoft.Jet.OLEDB.4.0;user id=admin;Jet OLEDB:Database Password=YOUR_DB_PASSWORD;Data Source=" & Application.StartupPath & "\Database\Default.mdb"
        Try
            ' For "C:\Data\Database(2018)\Comp.mdb" the split gives four parts, and
            ' FileSplit(Length - 2) is "Database(2018)"; a path with fewer than two segments makes
            ' that index negative and throws.
            Dim FileSplit As String() = NewConstr.Split("\")
            ' "Database(2018)" splits on "(" into "Database" and "2018)", and dropping ")" leaves
            ' yr = 2018. A folder name without "(" has no element 1, so this throws before any
            ' branch runs and Default.mdb is returned.
            Dim yr As Integer = Val(FileSplit(FileSplit.Length - 2).Trim().Split("(")(1).Replace(")", "").Trim())


            If FileSplit.Length > 0 Then
                ' The folder name is compared lower-cased, so "DATABASE(2015)" matches too. For
                ' 2015 and 2016 only a GetDefaultTaxonomy result of 2 selects the "New" file, and
                ' any other value selects the plain year file.
                If FileSplit(FileSplit.Length - 2).Trim().ToLower() = "database(2015)" Then
                    If GetDefaultTaxonomy(NewConstr) = 2 Then
                        connectionstring = "Provider=Microsoft.Jet.OLEDB.4.0;user id=admin;Jet OLEDB:Database Password=YOUR_DB_PASSWORD;Data Source=" & Application.StartupPath & "\Database\Default(2015)New.mdb"
                    Else
                        connectionstring = "Provider=Microsoft.Jet.OLEDB.4.0;user id=admin;Jet OLEDB:Database Password=YOUR_DB_PASSWORD;Data Source=" & Application.StartupPath & "\Database\Default(2015).mdb"
                    End If
                ElseIf FileSplit(FileSplit.Length - 2).Trim().ToLower() = "database(2016)" Then
                    If GetDefaultTaxonomy(NewConstr) = 2 Then
                        connectionstring = "Provider=Microsoft.Jet.OLEDB.4.0;user id=admin;Jet OLEDB:Database Password=YOUR_DB_PASSWORD;Data Source=" & Application.StartupPath & "\Database\Default(2016)New.mdb"
                    Else
                        connectionstring = "Provider=Microsoft.Jet.OLEDB.4.0;user id=admin;Jet OLEDB:Database Password=YOUR_DB_PASSWORD;Data Source=" & Application.StartupPath & "\Database\Default(2016).mdb"
                    End If

                ElseIf yr > 2016 Then
                    Dim sApplicableTaxonomy As String = GetApplicableTaxonomy(NewConstr)
                    If (sApplicableTaxonomy.Trim().ToLower() = "ci") Then
                        connectionstring = "Provider=Microsoft.Jet.OLEDB.4.0;user id=admin;Jet OLEDB:Database Password=YOUR_DB_PASSWORD;Data Source=" & Application.StartupPath & "\Database\Default(2017).mdb"
                    ElseIf (sApplicableTaxonomy.Trim().ToLower() = "newci") Then
                        connectionstring = "Provider=Microsoft.Jet.OLEDB.4.0;user id=admin;Jet OLEDB:Database Password=YOUR_DB_PASSWORD;Data Source=" & Application.StartupPath & "\Database\Default(2017)NewCi.mdb"
                    Else
                        connectionstring = "Provider=Microsoft.Jet.OLEDB.4.0;user id=admin;Jet OLEDB:Database Password=YOUR_DB_PASSWORD;Data Source=" & Application.StartupPath & "\Database\Default(2017)Indas.mdb"
                    End If
                End If
                ' Wrapped separately so that a failure in the override below keeps the file
                ' already chosen above instead of jumping to the outer catch.
                Try

                    ' Both conditions are required: the library file must sit in the startup
                    ' folder and yr must be at least 2026. Only "newci" is told apart here, so for
                    ' yr = 2026 with taxonomy "ci" the earlier Default(2017).mdb choice is
                    ' replaced by Default(2025)Indas.mdb.
                    If IO.File.Exists(Application.StartupPath + "\NewTaxonomy.dll") AndAlso yr >= 2026 Then
                        If GetApplicableTaxonomy(NewConstr).Trim().ToLower() = "newci" Then
                            connectionstring = "Provider=Microsoft.Jet.OLEDB.4.0;user id=admin;Jet OLEDB:Database Password=YOUR_DB_PASSWORD;Data Source=" & Application.StartupPath & "\Database\Default(2025)NewCi.mdb"
                        Else
                            connectionstring = "Provider=Microsoft.Jet.OLEDB.4.0;user id=admin;Jet OLEDB:Database Password=YOUR_DB_PASSWORD;Data Source=" & Application.StartupPath & "\Database\Default(2025)Indas.mdb"
                        End If
                    End If
                Catch ex As Exception

                End Try
            End If

        Catch ex As Exception

        End Try

        ' Default.mdb comes back whenever parsing failed, no branch matched, or GetDefaultTaxonomy
        ' or GetApplicableTaxonomy threw before an assignment.
        Return connectionstring
    End Function
    ''' <summary>
    ''' Loads the Indas table set for Excel and Word output. Template tables come from the default
    ''' database and company tables from the cached connection. loadtype limits the extra tables,
    ''' and errors are also written to the log.
    ''' </summary>
    Public Function GetExcelWordDataSetIndas_Global(ByVal NewConstr As String, ByRef err As String, Optional ByVal loadtype As String = "") As DataSet


        'Indas
        Dim CommandSql As OleDbDataAdapter
        Dim connCi As OleDbConnection = Nothing
        ' The cached connection is shared by every caller for this path; it is only borrowed here
        ' and is never closed or replaced.
        If GlobalVar.ht_Con(NewConstr) IsNot Nothing Then
            connCi = GlobalVar.ht_Con(NewConstr)
        Else
            err = "NoConnectionAvailable"
            Return Nothing
        End If

        ' err is cleared only once a connection exists, so the early return above leaves
        ' "NoConnectionAvailable" for the caller to test.
        err = ""
        Dim ds As New DataSet
        Try
            If ds Is Nothing Then
                ds = New DataSet
            End If
            Dim CommandDefault As OleDbDataAdapter
            ' The connection is never opened explicitly; DataAdapter.Fill opens a closed
            ' connection for each call and closes it again afterwards.
            Dim connectionstring As String = GetDefaultDatabaseConnString(NewConstr)
            Dim conn As New OleDbConnection(connectionstring)
            CommandDefault = New OleDbDataAdapter("", conn)
            ' The PresentationOld query is stored under the name "Presentation", so consumers of
            ' this DataSet read the old layout through ds.Tables("Presentation").
            CommandDefault.SelectCommand.CommandText = "Select * from PresentationOld"
            CommandDefault.Fill(ds, "Presentation")
            CommandDefault.SelectCommand.CommandText = "Select * from Calculation"
            CommandDefault.Fill(ds, "Calculation")
            CommandDefault.SelectCommand.CommandText = "Select * from CustomCal"
            CommandDefault.Fill(ds, "CustomCal")
            CommandDefault.SelectCommand.CommandText = "Select * from VTags"
            CommandDefault.Fill(ds, "VTags")
            CommandDefault.SelectCommand.CommandText = "Select * from LinkTable where DelFlag = 0"
            CommandDefault.Fill(ds, "LinkTable")
            CommandDefault.SelectCommand.CommandText = "Select * from LabelMaster"
            CommandDefault.Fill(ds, "LabelMaster")
            CommandDefault.SelectCommand.CommandText = "select * from NoteAllTags"
            CommandDefault.Fill(ds, "NoteAllTags")
            ' SchedulesIndas is stored as "Schedules", so callers see the Indas schedules under
            ' the same name the other loaders use.
            CommandDefault.SelectCommand.CommandText = "Select * from SchedulesIndas"
            CommandDefault.Fill(ds, "Schedules")
            Try
                ' The year is read differently from GetDefaultDatabaseConnString: four characters
                ' starting at index 9, which fits a folder named exactly "Database(" plus a year,
                ' e.g. "Database(2019)" gives 2019.
                Dim filesplit As String() = NewConstr.Split("\")
                ' A shorter folder name makes Substring throw. The catch then skips only
                ' LinkWhetherTable and the rest of the load continues.
                Dim check As Double = Val(filesplit(filesplit.Length - 2).Trim().Substring(9, 4))
                If check > 2016 Then
                    CommandDefault.SelectCommand.CommandText = "Select * from LinkWhetherTable where Flag1=1"
                    CommandDefault.Fill(ds, "LinkWhetherTable")
                End If
            Catch ex As Exception

            End Try
            ' The comparison is case-sensitive, so only the exact strings "Excel" and "Word" skip
            ' these tables; the default empty loadtype loads them.
            If loadtype <> "Excel" AndAlso loadtype <> "Word" Then

                ' These use different DataSet names (SchedulesXml, PresentationNew) so they do not
                ' merge into the "Schedules" and "Presentation" tables filled above from other
                ' sources.
                CommandDefault.SelectCommand.CommandText = "Select * from Schedules"
                CommandDefault.Fill(ds, "SchedulesXml")


                CommandDefault.SelectCommand.CommandText = "Select * from Presentation"
                CommandDefault.Fill(ds, "PresentationNew")
                CommandDefault.SelectCommand.CommandText = "Select * from Mandatory"
                CommandDefault.Fill(ds, "Mandatory")
                CommandDefault.SelectCommand.CommandText = "Select * from NotAllTag"
                CommandDefault.Fill(ds, "NotAllTag")

            End If

            ' From here on, every query runs against the company database through the cached
            ' connection rather than the default file.
            CommandSql = New OleDbDataAdapter("", connCi)

            ' The first call runs before any command text is set. After that, each query is passed
            ' to MakeQueryForComp after its text is assigned and before Fill, and a new table
            ' added here should keep that same order.
            MakeQueryForComp(NewConstr, CommandSql)
            CommandSql.SelectCommand.CommandText = "Select * from FootNotes where DelFlag = 0"
            MakeQueryForComp(NewConstr, CommandSql)
            CommandSql.Fill(ds, "FootNotes")
            CommandSql.SelectCommand.CommandText = "Select * from NewNotesTagging"
            MakeQueryForComp(NewConstr, CommandSql)

            CommandSql.Fill(ds, "NewNotesTagging")

            CommandSql.SelectCommand.CommandText = "Select * from TagData"
            MakeQueryForComp(NewConstr, CommandSql)
            CommandSql.Fill(ds, "TagData")

            CommandSql.SelectCommand.CommandText = "select * from AutoFill"
            MakeQueryForComp(NewConstr, CommandSql)
            CommandSql.Fill(ds, "AutoFill")
            CommandSql.SelectCommand.CommandText = "select * from DetailsOfShareCapital"
            MakeQueryForComp(NewConstr, CommandSql)
            CommandSql.Fill(ds, "DetailsOfShareCapital")

            CommandSql.SelectCommand.CommandText = "select * from TypedData"
            MakeQueryForComp(NewConstr, CommandSql)
            CommandSql.Fill(ds, "TypedData")

            CommandSql.SelectCommand.CommandText = "select * from TangibleAssets"
            MakeQueryForComp(NewConstr, CommandSql)
            CommandSql.Fill(ds, "TangibleAssets")

            CommandSql.SelectCommand.CommandText = "select * from InTangibleAssets"
            MakeQueryForComp(NewConstr, CommandSql)
            CommandSql.Fill(ds, "InTangibleAssets")

            CommandSql.SelectCommand.CommandText = "select * from DirectorMas"
            MakeQueryForComp(NewConstr, CommandSql)

            CommandSql.Fill(ds, "DirectorMas")

            CommandSql.SelectCommand.CommandText = "select * from ParticularsNew"
            MakeQueryForComp(NewConstr, CommandSql)

            CommandSql.Fill(ds, "ParticularsNew")

            ' Only particulars whose name ends in "Member" are kept. ParticularId is converted
            ' with val() so it can be matched to the numeric Code, and the parent id is exposed as
            ' Pid.
            CommandSql.SelectCommand.CommandText = "Select A.ParticularName,A.Particulars,A.ParticularId,B.ParentId as Pid from TangibleAssets1 as A inner join ParticularsNew as B on val(A.ParticularId)=B.Code where A.ParticularName like '%Member'"
            MakeQueryForComp(NewConstr, CommandSql)
            CommandSql.Fill(ds, "TangibleAssets1")

            CommandSql.SelectCommand.CommandText = "Select A.ParticularName,A.Particulars,A.ParticularId,B.ParentId as Pid from InTangibleAssets1 as A inner join ParticularsNew as B on val(A.ParticularId)=B.Code where A.ParticularName like '%Member'"
            MakeQueryForComp(NewConstr, CommandSql)
            ' The DataSet name here is spelled "IntangibleAssets1", while the source table is
            ' InTangibleAssets1.
            CommandSql.Fill(ds, "IntangibleAssets1")

            ' Kept in its own Try so that a missing or failing TableRefresh is only logged and the
            ' DataSet is still returned with everything else.
            Try
                CommandSql.SelectCommand.CommandText = "select * from TableRefresh"
                MakeQueryForComp(NewConstr, CommandSql)

                CommandSql.Fill(ds, "TableRefresh")
            Catch ex As Exception
                WriteLog("TableRefresh Global : " & ex.Message)
            End Try


        Catch ex As Exception
            ' The DataSet returned after a failure is not Nothing; it holds every table filled
            ' before the failing query, so callers must test err.
            err = ex.Message
            WriteLog("GetExcelWordDataSetIndas Global : " & err)
        End Try
        Return ds
    End Function


    ''' <summary>
    ''' Loads a smaller 2017 Indas set for Excel. It adds AutoTag from the default database but
    ''' leaves out TagData, DirectorMas, the asset joins and the loadtype extras. Errors set err but
    ''' are not logged.
    ''' </summary>
    Public Function GetExcelDataSetNew2017(ByVal NewConstr As String, ByRef err As String) As DataSet


        'Indas
        Dim CommandSql As OleDbDataAdapter
        Dim connCi As OleDbConnection = Nothing
        If GlobalVar.ht_Con(NewConstr) IsNot Nothing Then
            connCi = GlobalVar.ht_Con(NewConstr)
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
            Dim CommandDefault As OleDbDataAdapter
            Dim connectionstring As String = GetDefaultDatabaseConnString(NewConstr)
            Dim conn As New OleDbConnection(connectionstring)
            CommandDefault = New OleDbDataAdapter("", conn)
            CommandDefault.SelectCommand.CommandText = "Select * from PresentationOld"
            CommandDefault.Fill(ds, "Presentation")
            CommandDefault.SelectCommand.CommandText = "Select * from AutoTag"
            CommandDefault.Fill(ds, "AutoTag")
            CommandDefault.SelectCommand.CommandText = "Select * from Calculation"
            CommandDefault.Fill(ds, "Calculation")
            CommandDefault.SelectCommand.CommandText = "Select * from CustomCal"
            CommandDefault.Fill(ds, "CustomCal")
            CommandDefault.SelectCommand.CommandText = "Select * from VTags"
            CommandDefault.Fill(ds, "VTags")
            CommandDefault.SelectCommand.CommandText = "Select * from LinkTable where DelFlag = 0"
            CommandDefault.Fill(ds, "LinkTable")
            CommandDefault.SelectCommand.CommandText = "Select * from LabelMaster"
            CommandDefault.Fill(ds, "LabelMaster")
            CommandDefault.SelectCommand.CommandText = "select * from NoteAllTags"
            CommandDefault.Fill(ds, "NoteAllTags")
            CommandDefault.SelectCommand.CommandText = "Select * from SchedulesIndas"
            CommandDefault.Fill(ds, "Schedules")
            ' Company tables from the cached connection, each passed through MakeQueryForComp in
            ' the same order as the other loaders.
            CommandSql = New OleDbDataAdapter("", connCi)

            MakeQueryForComp(NewConstr, CommandSql)
            CommandSql.SelectCommand.CommandText = "Select * from FootNotes where DelFlag = 0"
            MakeQueryForComp(NewConstr, CommandSql)
            CommandSql.Fill(ds, "FootNotes")
            CommandSql.SelectCommand.CommandText = "Select * from NewNotesTagging"
            MakeQueryForComp(NewConstr, CommandSql)

            CommandSql.Fill(ds, "NewNotesTagging")

            CommandSql.SelectCommand.CommandText = "select * from AutoFill"
            MakeQueryForComp(NewConstr, CommandSql)

            CommandSql.Fill(ds, "AutoFill")
            CommandSql.SelectCommand.CommandText = "select * from DetailsOfShareCapital"
            MakeQueryForComp(NewConstr, CommandSql)

            CommandSql.Fill(ds, "DetailsOfShareCapital")

            CommandSql.SelectCommand.CommandText = "select * from TypedData"
            MakeQueryForComp(NewConstr, CommandSql)
            CommandSql.Fill(ds, "TypedData")

            CommandSql.SelectCommand.CommandText = "select * from TangibleAssets"
            MakeQueryForComp(NewConstr, CommandSql)

            CommandSql.Fill(ds, "TangibleAssets")

            CommandSql.SelectCommand.CommandText = "select * from InTangibleAssets"
            MakeQueryForComp(NewConstr, CommandSql)

            CommandSql.Fill(ds, "InTangibleAssets")

        Catch ex As Exception
            ' No WriteLog call here, so failures are visible only through err and a DataSet that
            ' may be partly filled.
            err = ex.Message
        End Try
        Return ds
    End Function
    ''' <summary>
    ''' Variant where Presentation and PresentationOld keep their own names and Schedules comes from
    ''' the company database instead of SchedulesIndas.
    ''' </summary>
    Public Function GetExcelDataSetNew(ByVal NewConstr As String, ByRef err As String) As DataSet


        Dim CommandSql As OleDbDataAdapter
        Dim connCi As OleDbConnection = Nothing
        If GlobalVar.ht_Con(NewConstr) IsNot Nothing Then
            connCi = GlobalVar.ht_Con(NewConstr)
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
            Dim CommandDefault As OleDbDataAdapter
            Dim connectionstring As String = GetDefaultDatabaseConnString(NewConstr)
            Dim conn As New OleDbConnection(connectionstring)
            CommandDefault = New OleDbDataAdapter("", conn)
            CommandDefault.SelectCommand.CommandText = "Select * from Presentation"
            CommandDefault.Fill(ds, "Presentation")
            CommandDefault.SelectCommand.CommandText = "Select * from PresentationOld"
            CommandDefault.Fill(ds, "PresentationOld")
            CommandDefault.SelectCommand.CommandText = "Select * from AutoTag"
            CommandDefault.Fill(ds, "AutoTag")
            CommandDefault.SelectCommand.CommandText = "Select * from Calculation"
            CommandDefault.Fill(ds, "Calculation")
            CommandDefault.SelectCommand.CommandText = "Select * from CustomCal"
            CommandDefault.Fill(ds, "CustomCal")
            CommandDefault.SelectCommand.CommandText = "Select * from VTags"
            CommandDefault.Fill(ds, "VTags")
            CommandDefault.SelectCommand.CommandText = "Select * from LinkTable where DelFlag = 0"
            CommandDefault.Fill(ds, "LinkTable")
            CommandDefault.SelectCommand.CommandText = "Select * from LabelMaster"
            CommandDefault.Fill(ds, "LabelMaster")
            CommandDefault.SelectCommand.CommandText = "select * from NoteAllTags"
            CommandDefault.Fill(ds, "NoteAllTags")
            CommandSql = New OleDbDataAdapter("", connCi)

            MakeQueryForComp(NewConstr, CommandSql)
            CommandSql.SelectCommand.CommandText = "Select * from FootNotes where DelFlag = 0"
            MakeQueryForComp(NewConstr, CommandSql)
            CommandSql.Fill(ds, "FootNotes")
            CommandSql.SelectCommand.CommandText = "Select * from NewNotesTagging"
            MakeQueryForComp(NewConstr, CommandSql)

            CommandSql.Fill(ds, "NewNotesTagging")

            CommandSql.SelectCommand.CommandText = "select * from AutoFill"
            MakeQueryForComp(NewConstr, CommandSql)

            CommandSql.Fill(ds, "AutoFill")
            CommandSql.SelectCommand.CommandText = "select * from DetailsOfShareCapital"
            MakeQueryForComp(NewConstr, CommandSql)

            CommandSql.Fill(ds, "DetailsOfShareCapital")

            CommandSql.SelectCommand.CommandText = "select * from TypedData"
            MakeQueryForComp(NewConstr, CommandSql)
            CommandSql.Fill(ds, "TypedData")

            CommandSql.SelectCommand.CommandText = "select * from TangibleAssets"
            MakeQueryForComp(NewConstr, CommandSql)

            CommandSql.Fill(ds, "TangibleAssets")

            CommandSql.SelectCommand.CommandText = "select * from InTangibleAssets"
            MakeQueryForComp(NewConstr, CommandSql)

            CommandSql.Fill(ds, "InTangibleAssets")

            ' Schedules is read from the company database here, so it reflects company data rather
            ' than the default template.
            CommandSql.SelectCommand.CommandText = "select * from Schedules"
            MakeQueryForComp(NewConstr, CommandSql)

            CommandSql.Fill(ds, "Schedules")

        Catch ex As Exception
            err = ex.Message
        End Try
        Return ds
    End Function
    ''' <summary>
    ''' Loads the CI set for Excel and Word. It matches GetExcelDataSetNew plus TagData, the two
    ''' "Member" asset joins and a reduced ParticularsNew, and errors are also logged.
    ''' </summary>
    Public Function GetExcelWordDataSetCi_Global(ByVal NewConstr As String, ByRef err As String) As DataSet


        Dim CommandSql As OleDbDataAdapter
        Dim connCi As OleDbConnection = Nothing
        If GlobalVar.ht_Con(NewConstr) IsNot Nothing Then
            connCi = GlobalVar.ht_Con(NewConstr)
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
            Dim CommandDefault As OleDbDataAdapter
            Dim connectionstring As String = GetDefaultDatabaseConnString(NewConstr)
            Dim conn As New OleDbConnection(connectionstring)
            CommandDefault = New OleDbDataAdapter("", conn)
            CommandDefault.SelectCommand.CommandText = "Select * from Presentation"
            CommandDefault.Fill(ds, "Presentation")
            CommandDefault.SelectCommand.CommandText = "Select * from PresentationOld"
            CommandDefault.Fill(ds, "PresentationOld")
            CommandDefault.SelectCommand.CommandText = "Select * from AutoTag"
            CommandDefault.Fill(ds, "AutoTag")
            CommandDefault.SelectCommand.CommandText = "Select * from Calculation"
            CommandDefault.Fill(ds, "Calculation")
            CommandDefault.SelectCommand.CommandText = "Select * from CustomCal"
            CommandDefault.Fill(ds, "CustomCal")
            CommandDefault.SelectCommand.CommandText = "Select * from VTags"
            CommandDefault.Fill(ds, "VTags")
            CommandDefault.SelectCommand.CommandText = "Select * from LinkTable where DelFlag = 0"
            CommandDefault.Fill(ds, "LinkTable")
            CommandDefault.SelectCommand.CommandText = "Select * from LabelMaster"
            CommandDefault.Fill(ds, "LabelMaster")
            CommandDefault.SelectCommand.CommandText = "select * from NoteAllTags"
            CommandDefault.Fill(ds, "NoteAllTags")
            CommandSql = New OleDbDataAdapter("", connCi)

            MakeQueryForComp(NewConstr, CommandSql)
            CommandSql.SelectCommand.CommandText = "Select * from FootNotes where DelFlag = 0"
            MakeQueryForComp(NewConstr, CommandSql)
            CommandSql.Fill(ds, "FootNotes")
            CommandSql.SelectCommand.CommandText = "Select * from NewNotesTagging"
            MakeQueryForComp(NewConstr, CommandSql)

            CommandSql.Fill(ds, "NewNotesTagging")


            CommandSql.SelectCommand.CommandText = "Select * from TagData"
            MakeQueryForComp(NewConstr, CommandSql)
            CommandSql.Fill(ds, "TagData")

            CommandSql.SelectCommand.CommandText = "select * from AutoFill"
            MakeQueryForComp(NewConstr, CommandSql)

            CommandSql.Fill(ds, "AutoFill")
            CommandSql.SelectCommand.CommandText = "select * from DetailsOfShareCapital"
            MakeQueryForComp(NewConstr, CommandSql)

            CommandSql.Fill(ds, "DetailsOfShareCapital")

            CommandSql.SelectCommand.CommandText = "select * from TypedData"
            MakeQueryForComp(NewConstr, CommandSql)
            CommandSql.Fill(ds, "TypedData")

            CommandSql.SelectCommand.CommandText = "select * from TangibleAssets"
            MakeQueryForComp(NewConstr, CommandSql)

            CommandSql.Fill(ds, "TangibleAssets")

            CommandSql.SelectCommand.CommandText = "select * from InTangibleAssets"
            MakeQueryForComp(NewConstr, CommandSql)

            CommandSql.Fill(ds, "InTangibleAssets")

            CommandSql.SelectCommand.CommandText = "select * from Schedules"
            MakeQueryForComp(NewConstr, CommandSql)

            CommandSql.Fill(ds, "Schedules")
            ' Unlike the Indas join, this also returns Rate and a display name PNme built from
            ' ActualName and Flag3. In Jet SQL, "+" yields Null if either part is Null, so a
            ' missing Flag3 leaves PNme empty.
            CommandSql.SelectCommand.CommandText = "Select A.ParticularName,A.Particulars,A.ParticularId,A.Rate,B.ParentId as Pid,(B.ActualName + ' ' + B.Flag3) as PNme from TangibleAssets1 as A inner join ParticularsNew as B on val(A.ParticularId)=B.Code where A.ParticularName like '%Member'"
            MakeQueryForComp(NewConstr, CommandSql)
            CommandSql.Fill(ds, "TangibleAssets1")

            CommandSql.SelectCommand.CommandText = "Select A.ParticularName,A.Particulars,A.ParticularId,A.Rate,B.ParentId as Pid,(B.ActualName + ' ' + B.Flag3) as PNme from InTangibleAssets1 as A inner join ParticularsNew as B on val(A.ParticularId)=B.Code where A.ParticularName like '%Member'"
            MakeQueryForComp(NewConstr, CommandSql)
            CommandSql.Fill(ds, "IntangibleAssets1")

            ' ParticularsNew holds only PNme and Code here, whereas the Indas loader fills it with
            ' every column.
            CommandSql.SelectCommand.CommandText = "Select (ActualName + ' ' + Flag3) as PNme,Code from ParticularsNew"
            MakeQueryForComp(NewConstr, CommandSql)

            CommandSql.Fill(ds, "ParticularsNew")

        Catch ex As Exception
            err = ex.Message
            ' Logged with the message and also returned through err, alongside the DataSet that
            ' may be partly filled.
            WriteLog("GetExcelWordDataSetCi Global :" & err)
        End Try
        Return ds
    End Function

    ''' <summary>
    ''' Reports whether the company database holds any PendingIssues row with status 0. In this
    ''' Boolean function "Return Nothing" yields False, so a missing connection reads as "no pending
    ''' issues" with err set.
    ''' </summary>
    Function PendingIssueExists(NewConstr As String, ByRef err As String) As Boolean
        Dim connCi As OleDbConnection = Nothing
        If GlobalVar.ht_Con(NewConstr) IsNot Nothing Then
            connCi = GlobalVar.ht_Con(NewConstr)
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
            Dim CommandSql As OleDbDataAdapter
            CommandSql = New OleDbDataAdapter("", connCi)
            ' "top 1" limits the read to a single row, because only whether such a row exists
            ' matters.
            CommandSql.SelectCommand.CommandText = "Select top 1 Id from PendingIssues where status = 0"
            CommandSql.Fill(ds, "PendingIssues")
            ' The DataSet was new, so Tables(0) is the PendingIssues table just filled.
            If ds.Tables(0).Rows.Count > 0 Then
                Return True
            End If
        Catch ex As Exception
            err = ex.Message
        End Try
        ' Reached when no open issue exists or when the query failed; only err tells these two
        ' cases apart.
        Return False
    End Function

    ''' <summary>
    ''' Combines module and pending definitions from the default database with every PendingIssues
    ''' row from the company database, whatever its status.
    ''' </summary>
    Public Function GetPendingDataSet(ByVal NewConstr As String, ByRef err As String) As DataSet

        Dim connCi As OleDbConnection = Nothing
        If GlobalVar.ht_Con(NewConstr) IsNot Nothing Then
            connCi = GlobalVar.ht_Con(NewConstr)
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
            Dim CommandSql As OleDbDataAdapter
            Dim connectionstring As String = GetDefaultDatabaseConnString(NewConstr)
            Dim conn As New OleDbConnection(connectionstring)
            ' The module tables come from the default database chosen by
            ' GetDefaultDatabaseConnString, not from the company connection.
            CommandSql = New OleDbDataAdapter("", conn)
            CommandSql.SelectCommand.CommandText = "Select * from ModuleMaster"
            CommandSql.Fill(ds, "ModuleMaster")
            ' The inner join drops any PendingMaster row whose ModuleId has no ModuleMaster entry
            ' and adds ModuleName to each remaining row.
            CommandSql.SelectCommand.CommandText = "Select A.*,B.ModuleName from PendingMaster as A inner join  ModuleMaster as B on A.ModuleId = B.Id"
            CommandSql.Fill(ds, "PendingMaster")

            ' The adapter is replaced so that the next query runs on the company connection. This
            ' query is not passed through MakeQueryForComp, unlike the company queries in the
            ' other loaders.
            CommandSql = New OleDbDataAdapter("", connCi)

            CommandSql.SelectCommand.CommandText = "Select * from PendingIssues"

            CommandSql.Fill(ds, "PendingIssues")


        Catch ex As Exception
            err = ex.Message
        End Try
        Return ds
    End Function

    ''' <summary>
    ''' Loads the employee-benefit set. Only the presentation, tag and calculation tables come from
    ''' the default database, and the rest, including DesignTable and LinkSchedule, come from the
    ''' company database.
    ''' </summary>
    Public Function GetEmployeeBenDataSet(ByVal NewConstr As String, ByRef err As String) As DataSet


        Dim CommandSql As OleDbDataAdapter
        Dim connCi As OleDbConnection = Nothing
        If GlobalVar.ht_Con(NewConstr) IsNot Nothing Then
            connCi = GlobalVar.ht_Con(NewConstr)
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
            Dim CommandDefault As OleDbDataAdapter
            Dim connectionstring As String = GetDefaultDatabaseConnString(NewConstr)
            Dim conn As New OleDbConnection(connectionstring)
            CommandDefault = New OleDbDataAdapter("", conn)
            CommandDefault.SelectCommand.CommandText = "Select * from Presentation"
            CommandDefault.Fill(ds, "Presentation")
            CommandDefault.SelectCommand.CommandText = "Select * from AutoTag"
            CommandDefault.Fill(ds, "AutoTag")
            CommandDefault.SelectCommand.CommandText = "Select * from Calculation"
            CommandDefault.Fill(ds, "Calculation")
            CommandDefault.SelectCommand.CommandText = "Select * from CustomCal"
            CommandDefault.Fill(ds, "CustomCal")
            CommandDefault.SelectCommand.CommandText = "Select * from VTags"
            CommandDefault.Fill(ds, "VTags")
            CommandSql = New OleDbDataAdapter("", connCi)

            MakeQueryForComp(NewConstr, CommandSql)
            CommandSql.SelectCommand.CommandText = "Select * from FootNotes where DelFlag = 0"
            MakeQueryForComp(NewConstr, CommandSql)
            CommandSql.Fill(ds, "FootNotes")

            ' Here LinkTable and LabelMaster are read from the company database, while the other
            ' loaders read them from the default database.
            CommandSql.SelectCommand.CommandText = "Select * from LinkTable where DelFlag = 0"
            MakeQueryForComp(NewConstr, CommandSql)

            CommandSql.Fill(ds, "LinkTable")
            CommandSql.SelectCommand.CommandText = "Select * from LabelMaster"
            MakeQueryForComp(NewConstr, CommandSql)

            CommandSql.Fill(ds, "LabelMaster")


            CommandSql.SelectCommand.CommandText = "Select * from NewNotesTagging"
            MakeQueryForComp(NewConstr, CommandSql)

            CommandSql.Fill(ds, "NewNotesTagging")
            CommandSql.SelectCommand.CommandText = "Select * from DesignTable"
            MakeQueryForComp(NewConstr, CommandSql)
            CommandSql.Fill(ds, "DesignTable")

            ' Only links with DelFlag 0 are loaded, matching the FootNotes and LinkTable filters.
            CommandSql.SelectCommand.CommandText = "Select * from LinkSchedule where DelFlag=0"
            MakeQueryForComp(NewConstr, CommandSql)

            CommandSql.Fill(ds, "LinkSchedule")

            CommandSql.SelectCommand.CommandText = "select * from AutoFill"
            MakeQueryForComp(NewConstr, CommandSql)

            CommandSql.Fill(ds, "AutoFill")
            CommandSql.SelectCommand.CommandText = "select * from Schedules"
            MakeQueryForComp(NewConstr, CommandSql)

            CommandSql.Fill(ds, "Schedules")

            CommandSql.SelectCommand.CommandText = "select * from DetailsOfShareCapital"
            MakeQueryForComp(NewConstr, CommandSql)

            CommandSql.Fill(ds, "DetailsOfShareCapital")

            CommandSql.SelectCommand.CommandText = "select * from TypedData"
            MakeQueryForComp(NewConstr, CommandSql)

            CommandSql.Fill(ds, "TypedData")

            CommandSql.SelectCommand.CommandText = "select * from TangibleAssets"
            MakeQueryForComp(NewConstr, CommandSql)

            CommandSql.Fill(ds, "TangibleAssets")

            CommandSql.SelectCommand.CommandText = "select * from InTangibleAssets"
            MakeQueryForComp(NewConstr, CommandSql)

            CommandSql.Fill(ds, "InTangibleAssets")

            ' NoteAllTags is also taken from the company database in this loader.
            CommandSql.SelectCommand.CommandText = "select * from NoteAllTags"
            MakeQueryForComp(NewConstr, CommandSql)

            CommandSql.Fill(ds, "NoteAllTags")
        Catch ex As Exception
            ' As in the other loaders, the DataSet is still returned after a failure, holding only
            ' the tables filled before the error.
            err = ex.Message
        End Try
        Return ds
    End Function


End Class
