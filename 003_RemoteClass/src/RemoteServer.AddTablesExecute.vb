Imports System, System.Collections, System.Data
Imports System.Web
Imports System.Activator
Imports System.Runtime.Remoting
Imports System.Runtime.Remoting.Channels
Imports System.Runtime.Remoting.Channels.Tcp
Imports System.Net.Security
Imports System.Security.Cryptography.X509Certificates
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports System.Security.Cryptography
Imports System.Web.Security
Imports System.Windows.Forms
Imports Ionic.Zip
Imports WebControlCS

Partial Public Class RemoteServer
    Inherits MarshalByRefObject
    Implements IDisposable
    ''' <summary>
    ''' Adds 18 share-capital columns to DetailsOfShareCapital in the database named by NewConstr,
    ''' but only when the table does not yet have a MemberType column. The table must already exist,
    ''' or the Select below fails. AlterColumnsOfShareCapital1 later re-declares the same 18
    ''' columns, so this method has to run first.
    ''' </summary>
    Private Sub AddColumnsOfShareCapital(ByVal NewConstr As String)
        Dim NewCon3 As OleDbConnection = Nothing
        NewCon3 = New OleDbConnection(NewConstr)
        ' The connection is opened before the Try, so a failure to open propagates at once and
        ' nothing needs closing; from here on the Finally always closes it.
        NewCon3.Open()
        Try
        Dim cmd As New OleDbCommand("", NewCon3)
        Dim da As New OleDbDataAdapter("Select * from DetailsOfShareCapital", NewCon3)
        Dim dt As New DataTable
        ' Filling the whole table is done only to learn its column names, so the cost grows with
        ' the number of rows.
        da.Fill(dt)
        ' MemberType stands in for the whole set: if it exists, none of the 18 statements run. If
        ' only some of the columns were present, the first ALTER for an existing column would
        ' throw, leaving the earlier columns added and the rest missing.
        If dt.Columns.Contains("MemberType") = False Then
            ' The statements are joined with "^" and split back into one entry per statement,
            ' giving 18 entries. The last one has no trailing "^", so no empty command text is
            ' produced. Any new statement needs a "^" between it and its neighbour.
            Dim saryCommand() As String = ("Alter Table Detailsofsharecapital Add ShareReserved Decimal(18,2)^" & _
                                           "Alter Table Detailsofsharecapital Add AmountOfShareREserved Decimal(18,2)^" & _
                                           "Alter Table Detailsofsharecapital Add DescriptionOfShares Memo^" & _
                                           "Alter Table Detailsofsharecapital Add AggrNumOfFullyPaidUpwithoutPay Decimal(18,2)^" & _
                                           "Alter Table Detailsofsharecapital Add AggrNumOfFullyPaidUpForBonusShares Decimal(18,2)^" & _
                                           "Alter Table Detailsofsharecapital Add AggrNumOfSharesBoughtBack Decimal(18,2)^" & _
                                           "Alter Table Detailsofsharecapital Add OrignalPaidupValue Decimal(18,2)^" & _
                                           "Alter Table Detailsofsharecapital Add TermsOfSecurities Memo^" & _
                                           "Alter Table Detailsofsharecapital Add RightsPrefrenceAndRestrictions Memo^" & _
                                           "Alter Table Detailsofsharecapital Add DetailsOfPrefrenceShareduetoredemption Memo^" & _
                                           "Alter Table Detailsofsharecapital Add SubscribedNumOfSharepaidup Decimal(18,2)^" & _
                                           "Alter Table Detailsofsharecapital Add SubscribedNominalValueOfPerSharepaidup Decimal(18,2)^" & _
                                           "Alter Table Detailsofsharecapital Add SubscribedTotalValuepaidup Decimal(18,2)^" & _
                                           "Alter Table Detailsofsharecapital Add SubscribedNumOfShareNotpaidup Decimal(18,2)^" & _
                                           "Alter Table Detailsofsharecapital Add SubscribedNominalValueOfPerShareNotpaidup Decimal(18,2)^" & _
                                           "Alter Table Detailsofsharecapital Add SubscribedTotalValueNotpaidup Decimal(18,2)^" & _
                                           "Alter Table Detailsofsharecapital Add MemberType Decimal(18,2)^" & _
                                           "Alter Table Detailsofsharecapital Add CallsUnpaidbyofficer Decimal(18,2)").Split(CType("^", Char))
            ' Each ALTER runs separately on the same command. If one throws, the loop stops, the
            ' columns already added stay in the file, and the exception leaves through the
            ' Finally.
            For Each strcmd As String In saryCommand
                cmd.CommandText = strcmd
                cmd.ExecuteNonQuery()
            Next
        End If
        Finally
            NewCon3.Close()
        End Try
    End Sub
    ''' <summary>
    ''' Re-declares the same 18 DetailsOfShareCapital columns with ALTER COLUMN-style statements and
    ''' sets their types to Decimal(18,2) or Memo. Unlike the add step, this runs with no check, so
    ''' every listed column must already exist, for example from AddColumnsOfShareCapital.
    ''' </summary>
    Private Sub AlterColumnsOfShareCapital1(ByVal NewConstr As String)
        Dim NewCon3 As OleDbConnection = Nothing
        NewCon3 = New OleDbConnection(NewConstr)
        NewCon3.Open()
        Try
        Dim cmd As New OleDbCommand("", NewCon3)
        Dim da As New OleDbDataAdapter("Select * from DetailsOfShareCapital", NewCon3)
        Dim dt As New DataTable
        da.Fill(dt)
        Dim saryCommand() As String = ("Alter Table Detailsofsharecapital Alter ShareReserved Decimal(18,2)^" & _
                                       "Alter Table Detailsofsharecapital Alter AmountOfShareREserved Decimal(18,2)^" & _
                                       "Alter Table Detailsofsharecapital Alter DescriptionOfShares Memo^" & _
                                       "Alter Table Detailsofsharecapital Alter AggrNumOfFullyPaidUpwithoutPay Decimal(18,2)^" & _
                                       "Alter Table Detailsofsharecapital Alter AggrNumOfFullyPaidUpForBonusShares Decimal(18,2)^" & _
                                       "Alter Table Detailsofsharecapital Alter AggrNumOfSharesBoughtBack Decimal(18,2)^" & _
                                       "Alter Table Detailsofsharecapital Alter OrignalPaidupValue Decimal(18,2)^" & _
                                       "Alter Table Detailsofsharecapital Alter TermsOfSecurities Memo^" & _
                                       "Alter Table Detailsofsharecapital Alter RightsPrefrenceAndRestrictions Memo^" & _
                                       "Alter Table Detailsofsharecapital Alter DetailsOfPrefrenceShareduetoredemption Memo^" & _
                                       "Alter Table Detailsofsharecapital Alter SubscribedNumOfSharepaidup Decimal(18,2)^" & _
                                       "Alter Table Detailsofsharecapital Alter SubscribedNominalValueOfPerSharepaidup Decimal(18,2)^" & _
                                       "Alter Table Detailsofsharecapital Alter SubscribedTotalValuepaidup Decimal(18,2)^" & _
                                       "Alter Table Detailsofsharecapital Alter SubscribedNumOfShareNotpaidup Decimal(18,2)^" & _
                                       "Alter Table Detailsofsharecapital Alter SubscribedNominalValueOfPerShareNotpaidup Decimal(18,2)^" & _
                                       "Alter Table Detailsofsharecapital Alter SubscribedTotalValueNotpaidup Decimal(18,2)^" & _
                                       "Alter Table Detailsofsharecapital Alter MemberType Decimal(18,2)^" & _
                                       "Alter Table Detailsofsharecapital Alter CallsUnpaidbyofficer Decimal(18,2)").Split(CType("^", Char))
        ' The statements run in list order. An error stops the remaining alters and propagates
        ' after the Finally closes the connection, while the earlier alters stay applied.
        For Each strcmd As String In saryCommand
            cmd.CommandText = strcmd
            cmd.ExecuteNonQuery()
        Next
        Finally
            NewCon3.Close()
        End Try
    End Sub
    ''' <summary>
    ''' Copies each of eleven tables from the fixed template(2012).mdb into the target database
    ''' whenever the target's schema lacks that table name. The copy is done with SELECT INTO from
    ''' the template side, so the new table gets the template's columns and rows. Existing tables
    ''' are never touched, so calling it again only fills in whatever is still missing.
    ''' </summary>
    Private Sub AddTables2012(ByVal NewConstr As String)
        ' Runs before the target connection is opened, so anything it prepares is in place before
        ' the schema is read.
        CheckOrgDatabase()
        Dim sourceTable As DataTable = Nothing
        Dim tmpcon As OleDbConnection = Nothing
        tmpcon = New OleDbConnection(NewConstr)
        tmpcon.Open()
        Try
        Dim TemplateCon As OleDbConnection = Nothing
        Dim cmd As New OleDbCommand(String.Empty)
        ' newDB is everything after the last backslash of the connection string. For example,
        ' "...;Data Source=C:\App\Database(2012)\Books.mdb" gives "Books.mdb". With no backslash,
        ' LastIndexOf returns -1 and the whole string is used.
        Dim newDB As String = NewConstr.Substring(NewConstr.LastIndexOf("\") + 1)
        ' The table list is read once, so every check below tests the target as it was on entry,
        ' not tables created during this call.
        sourceTable = tmpcon.GetSchema("Tables")
        If sourceTable.Select("Table_Name='TypedData'").Length = 0 Then
            If tmpcon.State <> ConnectionState.Open Then
                tmpcon.Open()
            End If
            ' ConnSTR is followed directly by the template file path, so it must end where a
            ' folder path belongs in an OLE DB connection string. A new template connection is
            ' created for each table that is copied.
            TemplateCon = New OleDbConnection(ConnSTR & "\template(2012).mdb")
            cmd.Connection = TemplateCon
            ' The bracketed prefix makes SELECT INTO write into a second database file. That file
            ' is located from Application.StartupPath, the Database(2012) folder and newDB, not
            ' from NewConstr itself, so the target must live in that folder under that file name.
            cmd.CommandText = "select * into [;PWD=DbPasswordPlaceholder;DATABASE=" & Application.StartupPath & "\Database(2012)\" & newDB & "].TypedData from TypedData"

            ' The template connection is opened only around the single copy. tmpcon is used just
            ' for the schema read, which is why its open state is only checked before each copy.
            TemplateCon.Open()
            cmd.ExecuteNonQuery()
            TemplateCon.Close()
        End If
        If sourceTable.Select("Table_Name='Schedules'").Length = 0 Then
            If tmpcon.State <> ConnectionState.Open Then
                tmpcon.Open()
            End If
            TemplateCon = New OleDbConnection(ConnSTR & "\template(2012).mdb")
            cmd.Connection = TemplateCon
            cmd.CommandText = "select * into [;PWD=DbPasswordPlaceholder;DATABASE=" & Application.StartupPath & "\Database(2012)\" & newDB & "].Schedules from Schedules"

            TemplateCon.Open()
            cmd.ExecuteNonQuery()
            TemplateCon.Close()
        End If
        If sourceTable.Select("Table_Name='Reconcilation'").Length = 0 Then
            If tmpcon.State <> ConnectionState.Open Then
                tmpcon.Open()
            End If
            TemplateCon = New OleDbConnection(ConnSTR & "\template(2012).mdb")
            cmd.Connection = TemplateCon
            cmd.CommandText = "select * into [;PWD=DbPasswordPlaceholder;DATABASE=" & Application.StartupPath & "\Database(2012)\" & newDB & "].Reconcilation from Reconcilation"

            TemplateCon.Open()
            cmd.ExecuteNonQuery()
            TemplateCon.Close()
        End If
        If sourceTable.Select("Table_Name='ShareHolding'").Length = 0 Then
            If tmpcon.State <> ConnectionState.Open Then
                tmpcon.Open()
            End If
            TemplateCon = New OleDbConnection(ConnSTR & "\template(2012).mdb")
            cmd.Connection = TemplateCon
            cmd.CommandText = "select * into [;PWD=DbPasswordPlaceholder;DATABASE=" & Application.StartupPath & "\Database(2012)\" & newDB & "].ShareHolding from ShareHolding"

            TemplateCon.Open()
            cmd.ExecuteNonQuery()
            TemplateCon.Close()
        End If
        If sourceTable.Select("Table_Name='ApplicationMoney'").Length = 0 Then
            If tmpcon.State <> ConnectionState.Open Then
                tmpcon.Open()
            End If
            TemplateCon = New OleDbConnection(ConnSTR & "\template(2012).mdb")
            cmd.Connection = TemplateCon
            cmd.CommandText = "select * into [;PWD=DbPasswordPlaceholder;DATABASE=" & Application.StartupPath & "\Database(2012)\" & newDB & "].ApplicationMoney from ApplicationMoney"

            TemplateCon.Open()
            cmd.ExecuteNonQuery()
            TemplateCon.Close()
        End If
        ' This copy creates DetailsOfShareCapital from the template's own layout, so
        ' AddColumnsOfShareCapital does nothing on such a table if the template already has
        ' MemberType.
        If sourceTable.Select("Table_Name='DetailsOfShareCapital'").Length = 0 Then
            If tmpcon.State <> ConnectionState.Open Then
                tmpcon.Open()
            End If
            TemplateCon = New OleDbConnection(ConnSTR & "\template(2012).mdb")
            cmd.Connection = TemplateCon
            cmd.CommandText = "select * into [;PWD=DbPasswordPlaceholder;DATABASE=" & Application.StartupPath & "\Database(2012)\" & newDB & "].DetailsOfShareCapital from DetailsOfShareCapital"

            TemplateCon.Open()
            cmd.ExecuteNonQuery()
            TemplateCon.Close()
        End If
        If sourceTable.Select("Table_Name='TangibleAssets1'").Length = 0 Then
            If tmpcon.State <> ConnectionState.Open Then
                tmpcon.Open()
            End If
            TemplateCon = New OleDbConnection(ConnSTR & "\template(2012).mdb")
            cmd.Connection = TemplateCon
            cmd.CommandText = "select * into [;PWD=DbPasswordPlaceholder;DATABASE=" & Application.StartupPath & "\Database(2012)\" & newDB & "].TangibleAssets1 from TangibleAssets1"

            TemplateCon.Open()
            cmd.ExecuteNonQuery()
            TemplateCon.Close()
        End If
        If sourceTable.Select("Table_Name='InTangibleAssets1'").Length = 0 Then
            If tmpcon.State <> ConnectionState.Open Then
                tmpcon.Open()
            End If
            TemplateCon = New OleDbConnection(ConnSTR & "\template(2012).mdb")
            cmd.Connection = TemplateCon
            cmd.CommandText = "select * into [;PWD=DbPasswordPlaceholder;DATABASE=" & Application.StartupPath & "\Database(2012)\" & newDB & "].InTangibleAssets1 from InTangibleAssets1"

            TemplateCon.Open()
            cmd.ExecuteNonQuery()
            TemplateCon.Close()
        End If
        If sourceTable.Select("Table_Name='ParticularsNew'").Length = 0 Then
            If tmpcon.State <> ConnectionState.Open Then
                tmpcon.Open()
            End If
            TemplateCon = New OleDbConnection(ConnSTR & "\template(2012).mdb")
            cmd.Connection = TemplateCon
            cmd.CommandText = "select * into [;PWD=DbPasswordPlaceholder;DATABASE=" & Application.StartupPath & "\Database(2012)\" & newDB & "].ParticularsNew from ParticularsNew"

            TemplateCon.Open()
            cmd.ExecuteNonQuery()
            TemplateCon.Close()
        End If

        If sourceTable.Select("Table_Name='NewNotesTagging'").Length = 0 Then
            If tmpcon.State <> ConnectionState.Open Then
                tmpcon.Open()
            End If
            TemplateCon = New OleDbConnection(ConnSTR & "\template(2012).mdb")
            cmd.Connection = TemplateCon
            cmd.CommandText = "select * into [;PWD=DbPasswordPlaceholder;DATABASE=" & Application.StartupPath & "\Database(2012)\" & newDB & "].NewNotesTagging from NewNotesTagging"

            TemplateCon.Open()
            cmd.ExecuteNonQuery()
            TemplateCon.Close()
        End If

        If sourceTable.Select("Table_Name='DefinitionMasterNew'").Length = 0 Then
            If tmpcon.State <> ConnectionState.Open Then
                tmpcon.Open()
            End If
            TemplateCon = New OleDbConnection(ConnSTR & "\template(2012).mdb")
            cmd.Connection = TemplateCon
            cmd.CommandText = "select * into [;PWD=DbPasswordPlaceholder;DATABASE=" & Application.StartupPath & "\Database(2012)\" & newDB & "].DefinitionMasterNew from DefinitionMasterNew"

            TemplateCon.Open()
            cmd.ExecuteNonQuery()
            TemplateCon.Close()
        End If

        Finally
            ' Closing here runs on success and on any exception from a copy; tables copied before
            ' the failure remain in the target.
            tmpcon.Close()
        End Try
    End Sub
    ''' <summary>
    ''' Works like AddTables2012, but CYyear selects both the template file and the target folder.
    ''' For example, CYyear "2013" reads from ConnSTR &amp; "\template(2013).mdb" and writes to
    ''' StartupPath\Database(2013)\newDB. It covers fourteen table names, with two special cases:
    ''' NewNotesTagging is copied only for later years, and PendingIssues is rebuilt when its layout
    ''' is outdated.
    ''' </summary>
    Private Sub AddTablesCommon(ByVal NewConstr As String, ByVal CYyear As String)
        CheckOrgDatabase()
        Dim sourceTable As DataTable = Nothing
        Dim tmpcon As OleDbConnection = Nothing
        tmpcon = New OleDbConnection(NewConstr)
        tmpcon.Open()
        Try
        Dim TemplateCon As OleDbConnection = Nothing
        Dim cmd As New OleDbCommand(String.Empty)
        ' Same derivation as in AddTables2012: the file name after the last backslash of
        ' NewConstr.
        Dim newDB As String = NewConstr.Substring(NewConstr.LastIndexOf("\") + 1)
        sourceTable = tmpcon.GetSchema("Tables")
        If sourceTable.Select("Table_Name='FlagData'").Length = 0 Then
            If tmpcon.State <> ConnectionState.Open Then
                tmpcon.Open()
            End If
            ' The template name is built from CYyear as given, so a year without a matching
            ' template(year).mdb under ConnSTR makes Open throw for the first missing table.
            TemplateCon = New OleDbConnection(ConnSTR & "\template(" & CYyear & ").mdb")
            cmd.Connection = TemplateCon
            ' The target path uses the same CYyear, so the template and the target folder always
            ' share one year value.
            cmd.CommandText = "select * into [;PWD=DbPasswordPlaceholder;DATABASE=" & Application.StartupPath & "\Database(" & CYyear & ")\" & newDB & "].FlagData from FlagData"

            TemplateCon.Open()
            cmd.ExecuteNonQuery()
            TemplateCon.Close()
        End If
        If sourceTable.Select("Table_Name='NarrationMaster'").Length = 0 Then
            If tmpcon.State <> ConnectionState.Open Then
                tmpcon.Open()
            End If
            TemplateCon = New OleDbConnection(ConnSTR & "\template(" & CYyear & ").mdb")
            cmd.Connection = TemplateCon
            cmd.CommandText = "select * into [;PWD=DbPasswordPlaceholder;DATABASE=" & Application.StartupPath & "\Database(" & CYyear & ")\" & newDB & "].NarrationMaster from NarrationMaster"

            TemplateCon.Open()
            cmd.ExecuteNonQuery()
            TemplateCon.Close()
        End If
        If sourceTable.Select("Table_Name='TypedData'").Length = 0 Then
            If tmpcon.State <> ConnectionState.Open Then
                tmpcon.Open()
            End If
            TemplateCon = New OleDbConnection(ConnSTR & "\template(" & CYyear & ").mdb")
            cmd.Connection = TemplateCon
            cmd.CommandText = "select * into [;PWD=DbPasswordPlaceholder;DATABASE=" & Application.StartupPath & "\Database(" & CYyear & ")\" & newDB & "].TypedData from TypedData"

            TemplateCon.Open()
            cmd.ExecuteNonQuery()
            TemplateCon.Close()
        End If
        If sourceTable.Select("Table_Name='Schedules'").Length = 0 Then
            If tmpcon.State <> ConnectionState.Open Then
                tmpcon.Open()
            End If
            TemplateCon = New OleDbConnection(ConnSTR & "\template(" & CYyear & ").mdb")
            cmd.Connection = TemplateCon
            cmd.CommandText = "select * into [;PWD=DbPasswordPlaceholder;DATABASE=" & Application.StartupPath & "\Database(" & CYyear & ")\" & newDB & "].Schedules from Schedules"

            TemplateCon.Open()
            cmd.ExecuteNonQuery()
            TemplateCon.Close()
        End If
        If sourceTable.Select("Table_Name='Reconcilation'").Length = 0 Then
            If tmpcon.State <> ConnectionState.Open Then
                tmpcon.Open()
            End If
            TemplateCon = New OleDbConnection(ConnSTR & "\template(" & CYyear & ").mdb")
            cmd.Connection = TemplateCon
            cmd.CommandText = "select * into [;PWD=DbPasswordPlaceholder;DATABASE=" & Application.StartupPath & "\Database(" & CYyear & ")\" & newDB & "].Reconcilation from Reconcilation"

            TemplateCon.Open()
            cmd.ExecuteNonQuery()
            TemplateCon.Close()
        End If
        If sourceTable.Select("Table_Name='ShareHolding'").Length = 0 Then
            If tmpcon.State <> ConnectionState.Open Then
                tmpcon.Open()
            End If
            TemplateCon = New OleDbConnection(ConnSTR & "\template(" & CYyear & ").mdb")
            cmd.Connection = TemplateCon
            cmd.CommandText = "select * into [;PWD=DbPasswordPlaceholder;DATABASE=" & Application.StartupPath & "\Database(" & CYyear & ")\" & newDB & "].ShareHolding from ShareHolding"

            TemplateCon.Open()
            cmd.ExecuteNonQuery()
            TemplateCon.Close()
        End If
        If sourceTable.Select("Table_Name='ApplicationMoney'").Length = 0 Then
            If tmpcon.State <> ConnectionState.Open Then
                tmpcon.Open()
            End If
            TemplateCon = New OleDbConnection(ConnSTR & "\template(" & CYyear & ").mdb")
            cmd.Connection = TemplateCon
            cmd.CommandText = "select * into [;PWD=DbPasswordPlaceholder;DATABASE=" & Application.StartupPath & "\Database(" & CYyear & ")\" & newDB & "].ApplicationMoney from ApplicationMoney"

            TemplateCon.Open()
            cmd.ExecuteNonQuery()
            TemplateCon.Close()
        End If
        If sourceTable.Select("Table_Name='DetailsOfShareCapital'").Length = 0 Then
            If tmpcon.State <> ConnectionState.Open Then
                tmpcon.Open()
            End If
            TemplateCon = New OleDbConnection(ConnSTR & "\template(" & CYyear & ").mdb")
            cmd.Connection = TemplateCon
            cmd.CommandText = "select * into [;PWD=DbPasswordPlaceholder;DATABASE=" & Application.StartupPath & "\Database(" & CYyear & ")\" & newDB & "].DetailsOfShareCapital from DetailsOfShareCapital"

            TemplateCon.Open()
            cmd.ExecuteNonQuery()
            TemplateCon.Close()
        End If
        If sourceTable.Select("Table_Name='TangibleAssets1'").Length = 0 Then
            If tmpcon.State <> ConnectionState.Open Then
                tmpcon.Open()
            End If
            TemplateCon = New OleDbConnection(ConnSTR & "\template(" & CYyear & ").mdb")
            cmd.Connection = TemplateCon
            cmd.CommandText = "select * into [;PWD=DbPasswordPlaceholder;DATABASE=" & Application.StartupPath & "\Database(" & CYyear & ")\" & newDB & "].TangibleAssets1 from TangibleAssets1"

            TemplateCon.Open()
            cmd.ExecuteNonQuery()
            TemplateCon.Close()
        End If
        If sourceTable.Select("Table_Name='InTangibleAssets1'").Length = 0 Then
            If tmpcon.State <> ConnectionState.Open Then
                tmpcon.Open()
            End If
            TemplateCon = New OleDbConnection(ConnSTR & "\template(" & CYyear & ").mdb")
            cmd.Connection = TemplateCon
            cmd.CommandText = "select * into [;PWD=DbPasswordPlaceholder;DATABASE=" & Application.StartupPath & "\Database(" & CYyear & ")\" & newDB & "].InTangibleAssets1 from InTangibleAssets1"

            TemplateCon.Open()
            cmd.ExecuteNonQuery()
            TemplateCon.Close()
        End If
        If sourceTable.Select("Table_Name='ParticularsNew'").Length = 0 Then
            If tmpcon.State <> ConnectionState.Open Then
                tmpcon.Open()
            End If
            TemplateCon = New OleDbConnection(ConnSTR & "\template(" & CYyear & ").mdb")
            cmd.Connection = TemplateCon
            cmd.CommandText = "select * into [;PWD=DbPasswordPlaceholder;DATABASE=" & Application.StartupPath & "\Database(" & CYyear & ")\" & newDB & "].ParticularsNew from ParticularsNew"

            TemplateCon.Open()
            cmd.ExecuteNonQuery()
            TemplateCon.Close()
        End If

        If sourceTable.Select("Table_Name='FooterMaster'").Length = 0 Then
            If tmpcon.State <> ConnectionState.Open Then
                tmpcon.Open()
            End If
            TemplateCon = New OleDbConnection(ConnSTR & "\template(" & CYyear & ").mdb")
            cmd.Connection = TemplateCon
            cmd.CommandText = "select * into [;PWD=DbPasswordPlaceholder;DATABASE=" & Application.StartupPath & "\Database(" & CYyear & ")\" & newDB & "].FooterMaster from FooterMaster"

            TemplateCon.Open()
            cmd.ExecuteNonQuery()
            TemplateCon.Close()
        End If

        If sourceTable.Select("Table_Name='DefinitionMasterNew'").Length = 0 Then
            If tmpcon.State <> ConnectionState.Open Then
                tmpcon.Open()
            End If
            TemplateCon = New OleDbConnection(ConnSTR & "\template(" & CYyear & ").mdb")
            cmd.Connection = TemplateCon
            cmd.CommandText = "select * into [;PWD=DbPasswordPlaceholder;DATABASE=" & Application.StartupPath & "\Database(" & CYyear & ")\" & newDB & "].DefinitionMasterNew from DefinitionMasterNew"

            TemplateCon.Open()
            cmd.ExecuteNonQuery()
            TemplateCon.Close()
        End If

        ' Val takes the leading number of CYyear. "2011" gives 2011 and skips the copy, "2012" or
        ' later copies, and non-numeric text gives 0 and skips. And evaluates both sides, so the
        ' schema check always runs.
        If sourceTable.Select("Table_Name='NewNotesTagging'").Length = 0 And Val(CYyear) >= 2012 Then
            If tmpcon.State <> ConnectionState.Open Then
                tmpcon.Open()
            End If
            TemplateCon = New OleDbConnection(ConnSTR & "\template(" & CYyear & ").mdb")
            cmd.Connection = TemplateCon
            cmd.CommandText = "select * into [;PWD=DbPasswordPlaceholder;DATABASE=" & Application.StartupPath & "\Database(" & CYyear & ")\" & newDB & "].NewNotesTagging from NewNotesTagging"

            TemplateCon.Open()
            cmd.ExecuteNonQuery()
            TemplateCon.Close()
        End If


        ' Like every copy here, SELECT INTO brings the template's rows along, so a newly created
        ' CompanyMas starts with whatever rows the template holds.
        If sourceTable.Select("Table_Name='CompanyMas'").Length = 0 Then
            If tmpcon.State <> ConnectionState.Open Then
                tmpcon.Open()
            End If
            TemplateCon = New OleDbConnection(ConnSTR & "\template(" & CYyear & ").mdb")
            cmd.Connection = TemplateCon
            cmd.CommandText = "select * into [;PWD=DbPasswordPlaceholder;DATABASE=" & Application.StartupPath & "\Database(" & CYyear & ")\" & newDB & "].CompanyMas from CompanyMas"

            TemplateCon.Open()
            cmd.ExecuteNonQuery()
            TemplateCon.Close()
        End If

        ' A missing PendingIssues is copied like the others. An existing one is checked for the
        ' expected layout in the Else branch.
        If sourceTable.Select("Table_Name='PendingIssues'").Length = 0 Then
            If tmpcon.State <> ConnectionState.Open Then
                tmpcon.Open()
            End If
            TemplateCon = New OleDbConnection(ConnSTR & "\template(" & CYyear & ").mdb")
            cmd.Connection = TemplateCon
            cmd.CommandText = "select * into [;PWD=DbPasswordPlaceholder;DATABASE=" & Application.StartupPath & "\Database(" & CYyear & ")\" & newDB & "].PendingIssues from PendingIssues"

            TemplateCon.Open()
            cmd.ExecuteNonQuery()
            TemplateCon.Close()
        Else
            ' Every error in this branch is caught and ignored, so the method returns normally. If
            ' the drop succeeds and the copy then fails, the target has no PendingIssues, and the
            ' next call copies it again through the branch above.
            Try
                ' "top 1" limits the read to at most one row; only the column set is needed.
                Dim da As New OleDbDataAdapter("Select top 1 * from PendingIssues", tmpcon)
                Dim D1 As New DataTable
                da.Fill(D1)
                ' A table without an Issue column counts as the old layout and is replaced
                ' completely, discarding its rows.
                If D1.Columns.Contains("Issue") = False Then
                    ' The drop runs on the target connection and the copy on the template
                    ' connection, in that order, because SELECT INTO cannot create a table whose
                    ' name already exists.
                    Dim CmdDropPendingIssues As New OleDbCommand("drop table PendingIssues", tmpcon)
                    If tmpcon.State <> ConnectionState.Open Then
                        tmpcon.Open()
                    End If
                    CmdDropPendingIssues.ExecuteNonQuery()

                    TemplateCon = New OleDbConnection(ConnSTR & "\template(" & CYyear & ").mdb")
                    cmd.Connection = TemplateCon
                    cmd.CommandText = "select * into [;PWD=DbPasswordPlaceholder;DATABASE=" & Application.StartupPath & "\Database(" & CYyear & ")\" & newDB & "].PendingIssues from PendingIssues"

                    TemplateCon.Open()
                    cmd.ExecuteNonQuery()
                    TemplateCon.Close()
                End If
            Catch ex As Exception

            End Try

        End If
        Finally
            ' tmpcon is closed on every path, including after the swallowed PendingIssues errors.
            tmpcon.Close()
        End Try
    End Sub
    ''' <summary>
    ''' Returns connStr1 exactly as passed; Qury does not affect the result. Callers therefore look
    ''' up ht_Con with the same string they received.
    ''' </summary>
    Private Function MakeQueryForComp(ByVal connStr1 As String, ByVal Qury As String) As String
        Dim constr As String = ""
        Try
            ' The Catch assigns the same value, so both paths return connStr1.
            constr = connStr1
        Catch ex As Exception
            constr = connStr1
        End Try
        Return constr
    End Function
    ''' <summary>
    ''' Gives the adapter's select command a shared connection from ht_Con, keyed by the exact
    ''' connection string. The first call for a string creates and registers the connection, and
    ''' later calls reuse it. The connection is not opened here. _da must already have a
    ''' SelectCommand, or the assignment throws.
    ''' </summary>
    Private Sub MakeQueryForComp(ByVal connStr1 As String, ByRef _da As OleDbDataAdapter)
        ' Keys are compared as whole strings, so two strings that differ only in spacing or case
        ' produce separate connections.
        If ht_Con(connStr1) Is Nothing Then
            Dim ncon1 As New OleDbConnection(connStr1)
            ' This is where entries enter ht_Con, and ExecuteNonQueryNew, ExecuteNonQuery2017 and
            ' GetDataSet depend on it: they never create connections themselves.
            ht_Con.Add(connStr1, ncon1)
            _da.SelectCommand.Connection = ncon1
        Else
            _da.SelectCommand.Connection = CType(ht_Con(connStr1), OleDbConnection)
        End If
    End Sub
    ''' <summary>
    ''' Runs one SQL statement on the shared ht_Con connection for NewConstr, with optional
    ''' parameters packed in _cmd as bytes. It returns 0 with msg "NoConnectionAvailable" when no
    ''' connection is registered, the affected-row count with msg "" on success, and Nothing with
    ''' the exception text in msg on failure. The connection is left open for later calls.
    ''' </summary>
    Public Function ExecuteNonQueryNew(ByVal NewConstr As String, ByVal strSql As String, ByRef msg As String, Optional ByVal _cmd As Byte() = Nothing) As Object
        Dim cmd As OleDbCommand
        Dim conntmp As OleDbConnection = Nothing

        ' This passes NewConstr through unchanged, so the lookup below uses the caller's string as
        ' the key.
        NewConstr = MakeQueryForComp(NewConstr, strSql)
        If ht_Con(NewConstr) IsNot Nothing Then
            conntmp = CType(ht_Con(NewConstr), OleDbConnection)
        Else
            ' The boxed 0 here is distinguishable from the Nothing returned on execution errors,
            ' though a successful statement that affects no rows also returns 0, so msg tells the
            ' cases apart.
            msg = "NoConnectionAvailable"
            Return 0
        End If
        msg = ""
        cmd = New OleDbCommand(String.Empty, conntmp)
        ' Parameters are built outside the Try, so a malformed list throws to the caller instead
        ' of being reported through msg.
        If _cmd IsNot Nothing Then
            ' The decoded list is read as four parallel lists indexed together: names, values,
            ' OleDbType codes and sizes. Each list needs at least as many entries as the names
            ' list.
            Dim arry As ArrayList = ConvertinByte.GetByteArrList(_cmd)
            Dim parma As String = ""
            Dim type As OleDbType
            Dim val As Object
            Dim size As Integer
            Dim i As Integer = 0
            ' OLE DB text commands bind parameters by position to "?" marks, so the names list
            ' order must match the "?" order in strSql. For example, names {"p1","p2"} with values
            ' {5,"x"} bind 5 to the first "?" and "x" to the second.
            For Each parma In CType(arry(0), ArrayList)
                val = CType(arry(1), ArrayList)(i)
                type = CType(CType(arry(2), ArrayList)(i), OleDbType)
                size = CType(CType(arry(3), ArrayList)(i), Integer)
                ' The element in the type list is cast straight to OleDbType, so it must hold that
                ' enum's numeric value. A size of 0 leaves the length to the provider.
                cmd.Parameters.Add(parma, type, size)
                ' The value is set by name lookup, which finds the first parameter with that name.
                ' With duplicate names, the second one's value lands on the first parameter and
                ' the second parameter is left without a value.
                cmd.Parameters(parma).Value = val
                i = i + 1
            Next
        End If
        Dim i1 As Object
        Try
            ' The shared connection is opened only when needed and never closed here; GetDataSet
            ' closes it before filling.
            If conntmp.State <> ConnectionState.Open Then
                conntmp.Open()
            End If
            cmd.CommandType = CommandType.Text
            cmd.CommandText = strSql
            ' For statements other than INSERT, UPDATE and DELETE, ExecuteNonQuery returns -1,
            ' which is passed back as is.
            i1 = cmd.ExecuteNonQuery()
        Catch ex As Exception
            ' Nothing here, together with the message, is how callers detect a failed statement.
            i1 = Nothing
            msg = ex.Message
        End Try
        Return i1
    End Function
    ''' <summary>
    ''' Same contract and return values as ExecuteNonQueryNew, but the caller supplies the four
    ''' parallel lists directly as an ArrayList instead of encoded bytes.
    ''' </summary>
    Public Function ExecuteNonQuery2017(ByVal NewConstr As String, ByVal strSql As String, ByRef msg As String, Optional ByVal _cmd As ArrayList = Nothing) As Object
        Dim cmd As OleDbCommand
        Dim conntmp As OleDbConnection = Nothing
        NewConstr = MakeQueryForComp(NewConstr, strSql)
        If ht_Con(NewConstr) IsNot Nothing Then
            conntmp = CType(ht_Con(NewConstr), OleDbConnection)
        Else
            msg = "NoConnectionAvailable"
            Return 0
        End If
        msg = ""
        cmd = New OleDbCommand(String.Empty, conntmp)
        ' Same layout as ExecuteNonQueryNew: _cmd(0) names, _cmd(1) values, _cmd(2) OleDbType
        ' codes, _cmd(3) sizes, all matched by index and bound by position.
        If _cmd IsNot Nothing Then
            Dim arry As ArrayList = _cmd
            Dim parma As String = ""
            Dim type As OleDbType
            Dim val As Object
            Dim size As Integer
            Dim i As Integer = 0
            For Each parma In CType(arry(0), ArrayList)
                val = CType(arry(1), ArrayList)(i)
                type = CType(CType(arry(2), ArrayList)(i), OleDbType)
                size = CType(CType(arry(3), ArrayList)(i), Integer)
                ' A repeated name leaves the later parameter without a value, as in
                ' ExecuteNonQueryNew.
                cmd.Parameters.Add(parma, type, size)
                cmd.Parameters(parma).Value = val
                i = i + 1
            Next
        End If
        Dim i1 As Object
        Try
            If conntmp.State <> ConnectionState.Open Then
                conntmp.Open()
            End If
            cmd.CommandType = CommandType.Text
            cmd.CommandText = strSql
            i1 = cmd.ExecuteNonQuery()
        Catch ex As Exception
            i1 = Nothing
            msg = ex.Message
        End Try
        Return i1
    End Function
    Private Function GetoledType(ByVal typ As Integer) As OleDbType

    End Function
    ''' <summary>
    ''' Fills the table TblName in ds with the rows from strSql, using the shared ht_Con connection
    ''' for NewConstr. ds is passed ByRef and is created when the caller passes Nothing. Errors go
    ''' to msg ("" on success), and any rows already loaded stay in ds.
    ''' </summary>
    Public Sub GetDataSet(ByVal NewConstr As String, ByVal strSql As String, ByRef msg As String, ByRef ds As DataSet, ByVal TblName As String)
        Dim conntmp As OleDbConnection = Nothing

        ' As in the ExecuteNonQuery methods, the string is used unchanged as the ht_Con key.
        NewConstr = MakeQueryForComp(NewConstr, strSql)
        If ht_Con(NewConstr) IsNot Nothing Then
            conntmp = CType(ht_Con(NewConstr), OleDbConnection)
        Else
            ' ds is left exactly as passed, possibly Nothing, when no connection is registered.
            msg = "NoConnectionAvailable"
            Exit Sub
        End If
        msg = ""
        Dim da As New OleDbDataAdapter(String.Empty, conntmp)
        Try
            ' With the connection closed, Fill opens it and closes it again afterwards. So a
            ' connection that ExecuteNonQueryNew left open is closed after this call.
            conntmp.Close()

            ' Creating the DataSet here is what lets callers pass Nothing and read the filled set
            ' back through the ByRef argument.
            If ds Is Nothing Then

                ds = New DataSet
            End If
            da.SelectCommand.CommandText = strSql
            ' Filling into an existing TblName table adds the new rows to those already there
            ' rather than replacing them, so callers that reuse ds must clear the table first.
            da.Fill(ds, TblName)
        Catch ex As Exception
            ' Only the message is kept; ds still holds whatever Fill had loaded before the error.
            msg = ex.Message
        End Try
    End Sub
End Class
