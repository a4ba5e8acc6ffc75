' Brings an existing company database up to the current layout and reference data, working through
' the OleDb connection registered for the given database path. A single long routine runs a fixed
' sequence of steps, each wrapped in its own Try whose error is swallowed or only logged, so one
' failing step never stops the later ones. New columns are added only after a one-row probe query
' shows they are missing. Reference tables are dropped and copied again from the template database
' when a row count, a stored value or a marker row does not match what the code expects. Because
' the additions and rebuilds are guarded this way, a second run finds the guards already satisfied
' and leaves those parts alone.
Imports System.Runtime.Serialization.Formatters.Binary
Imports System.Data
Imports System.Data.OleDb
Imports System.Security.Cryptography.RSACryptoServiceProvider
Imports System.Windows.Forms


Partial Public Class RemoteServer
    Inherits MarshalByRefObject

    Implements IDisposable

#Region "Update Database "
    ''' <summary>
    ''' NewConstr serves both as the lookup key for the shared connection and as the source of the
    ''' database file name. msg is written only on the early exit when no connection is registered;
    ''' on every other path it keeps whatever the caller passed in, so callers cannot use it to
    ''' detect failed steps.
    ''' </summary>
    Public Sub UpdateDatabase2012(ByVal NewConstr As String, ByRef msg As String)
        Dim Cmd As OleDbCommand
        Dim sconn As OleDbConnection = Nothing
        Dim temp_con As OleDbConnection = Nothing
        Dim dNamespace As String

        ' Keeps only the text after the last backslash, so "C:\Data\Acme.mdb" gives "Acme.mdb".
        ' With no backslash, LastIndexOf returns -1, the start index becomes 0, and the whole
        ' string is kept.
        dNamespace = NewConstr.Substring(NewConstr.LastIndexOf("\") + 1)

        ' The connection is not created here. It must already be registered under exactly this
        ' string, otherwise nothing at all is changed.
        If Not GlobalVar.ht_Con(NewConstr) Is Nothing Then
            sconn = CType(GlobalVar.ht_Con(NewConstr), OleDbConnection)
        Else
            msg = "NoConnectionAvailable"
            Exit Sub
        End If

        Try
            ' Runs before any of the column work below. Whatever it throws is discarded, and the
            ' update carries on regardless.
            AddTables2012(NewConstr)
        Catch ex As Exception
        End Try

        Try

            getcompdata(NewConstr)
        Catch ex As Exception
        End Try

        Try
            ' Converting an existing column to memo keeps its data, and running it again on a
            ' column that is already memo changes nothing, so this step needs no guard.
            Cmd = New OleDbCommand("ALTER TABLE Footnotes ALTER COLUMN ElementName memo", sconn)
            ' ExecuteNonQuery needs an open connection. An earlier adapter Fill or an explicit
            ' Close may have left sconn closed, so each command reopens it first.
            If sconn.State <> ConnectionState.Open Then sconn.Open()
            Cmd.CommandType = CommandType.Text
            Cmd.ExecuteNonQuery()
        Catch ex As Exception
        End Try
        '-------------------Update modified Column from TangibleAsset and IntangibleAsset Table----------------------------
        Try
            Cmd = New OleDbCommand("ALTER TABLE TangibleAssets ALTER COLUMN Flag3 Text", sconn)
            If sconn.State <> ConnectionState.Open Then sconn.Open()
            Cmd.CommandType = CommandType.Text
            Cmd.ExecuteNonQuery()
        Catch ex As Exception

        End Try
        Try
            ' Rewrites the display and label text of one fixed PresentationNew row on every run.
            ' Because the values are constant, repeating the statement leaves the row unchanged.
            Cmd = New OleDbCommand("Update PresentationNew Set DisplayName='Total revenue from sale of services Gross' , LabelName='RevenueFromSaleOfServicesGross' where id =10973", sconn)
            If sconn.State <> ConnectionState.Open Then sconn.Open()
            Cmd.CommandType = CommandType.Text
            Cmd.ExecuteNonQuery()
        Catch ex As Exception

        End Try
        Try
            Cmd = New OleDbCommand("ALTER TABLE InTangibleAssets ALTER COLUMN Flag3 Text", sconn)
            If sconn.State <> ConnectionState.Open Then sconn.Open()
            Cmd.CommandType = CommandType.Text
            Cmd.ExecuteNonQuery()
        Catch ex As Exception

        End Try
        '------------------------------------------------------------------------------
        Try
            Cmd = New OleDbCommand("ALTER TABLE TagData ALTER COLUMN Amount memo", sconn)
            If sconn.State <> ConnectionState.Open Then sconn.Open()
            Cmd.CommandType = CommandType.Text
            Cmd.ExecuteNonQuery()
        Catch ex As Exception
        End Try
        Dim td As DataTable
        Dim tda As OleDbDataAdapter
        Try
            ' "top 1 *" is enough because only the column list matters. Fill builds the DataTable
            ' columns from the result schema even when the table has no rows, and it leaves the
            ' connection in the open or closed state it found it in.
            tda = New OleDbDataAdapter("Select top 1 * from TagData", sconn)
            td = New DataTable
            tda.Fill(td)
            ' Each column is checked on its own, so a database missing any mix of these columns
            ' gets exactly the ones it lacks. All of them share one Try, though, so a failed ALTER
            ' skips the checks that follow it.
            If td.Columns.Contains("TbName") = False Then
                Cmd = New OleDbCommand("ALTER TABLE TagData Add COLUMN TbName memo", sconn)
                If sconn.State <> ConnectionState.Open Then sconn.Open()
                Cmd.CommandType = CommandType.Text
                Cmd.ExecuteNonQuery()
            End If
            If td.Columns.Contains("LineItemName") = False Then
                Cmd = New OleDbCommand("ALTER TABLE TagData Add COLUMN LineItemName memo", sconn)
                If sconn.State <> ConnectionState.Open Then sconn.Open()
                Cmd.CommandType = CommandType.Text
                Cmd.ExecuteNonQuery()
            End If
            If td.Columns.Contains("IsTotal") = False Then
                Cmd = New OleDbCommand("ALTER TABLE TagData Add COLUMN IsTotal Decimal(2,0)", sconn)
                If sconn.State <> ConnectionState.Open Then sconn.Open()
                Cmd.CommandType = CommandType.Text
                Cmd.ExecuteNonQuery()
            End If
            If td.Columns.Contains("HybridId") = False Then
                ' The DEFAULT applies to rows inserted later. The extra UPDATE just below sets
                ' existing rows to 0 so they match new ones.
                Cmd = New OleDbCommand("ALTER TABLE TagData Add COLUMN HybridId Decimal(2,0) default 0", sconn)
                If sconn.State <> ConnectionState.Open Then sconn.Open()
                Cmd.CommandType = CommandType.Text
                Cmd.ExecuteNonQuery()
                ' Reuses the same command object and connection, changing only its text. This runs
                ' only in the branch where the column was just created.
                Cmd.CommandText = "Update TagData Set HybridId=0"
                Cmd.CommandType = CommandType.Text
                Cmd.ExecuteNonQuery()
            End If
            If td.Columns.Contains("TbRoleName") = False Then
                Cmd = New OleDbCommand("ALTER TABLE TagData Add COLUMN TbRoleName memo", sconn)
                If sconn.State <> ConnectionState.Open Then sconn.Open()
                Cmd.CommandType = CommandType.Text
                Cmd.ExecuteNonQuery()
            End If

        Catch ex As Exception

        End Try


        Dim TngblAsstda As OleDbDataAdapter
        Try
            ' Of all the steps, only the TangibleAssets block writes progress and error messages
            ' to the log. The other blocks fail silently.
            WriteLog("TangibleAssets update started...")
            TngblAsstda = New OleDbDataAdapter("Select top 1 * from TangibleAssets", sconn)
            Dim dttngbl As New DataTable

            TngblAsstda.Fill(dttngbl)
            If dttngbl.Columns.Contains("Flag7") = False Then
                Cmd = New OleDbCommand("ALTER TABLE TangibleAssets Add COLUMN Flag7 memo", sconn)
                If sconn.State <> ConnectionState.Open Then sconn.Open()
                Cmd.CommandType = CommandType.Text
                Cmd.ExecuteNonQuery()
                WriteLog("TangibleAssets updated successfully...")
            Else
                WriteLog("TangibleAssets Contains Flag7 = True...")
            End If
        Catch ex As Exception
            WriteLog("Exception in Updating Tangible assets..." & vbCrLf & ex.Message)
        End Try

        Dim TngblAsstda1 As OleDbDataAdapter
        Try
            ' Same probe-then-add pattern as TangibleAssets, but for the intangible table and
            ' without logging.
            TngblAsstda1 = New OleDbDataAdapter("Select top 1 * from InTangibleAssets", sconn)
            Dim dttngbl As New DataTable

            TngblAsstda1.Fill(dttngbl)
            If dttngbl.Columns.Contains("Flag7") = False Then
                Cmd = New OleDbCommand("ALTER TABLE InTangibleAssets Add COLUMN Flag7 memo", sconn)
                If sconn.State <> ConnectionState.Open Then sconn.Open()
                Cmd.CommandType = CommandType.Text
                Cmd.ExecuteNonQuery()
            End If
        Catch ex As Exception
        End Try

        Try
            ' TypedData gets the same TbRoleName memo column that TagData gets above, using the
            ' same one-row schema probe.
            Dim TngblAsstda2 As OleDbDataAdapter = New OleDbDataAdapter("Select top 1 * from TypedData", sconn)
            Dim dttngbl As New DataTable
            TngblAsstda2.Fill(dttngbl)
            If dttngbl.Columns.Contains("TbRoleName") = False Then
                Cmd = New OleDbCommand("ALTER TABLE TypedData Add COLUMN TbRoleName memo", sconn)
                If sconn.State <> ConnectionState.Open Then sconn.Open()
                Cmd.CommandType = CommandType.Text
                Cmd.ExecuteNonQuery()
            End If
        Catch ex As Exception
        End Try

        Dim newMarkingsData As OleDbDataAdapter
        Try
            ' Adds TbName to NewNotesTagging when the probe finds it missing, just as was done for
            ' TagData.
            newMarkingsData = New OleDbDataAdapter("Select top 1 * from NewNotesTagging", sconn)
            Dim dtnewMarking As New DataTable
            newMarkingsData.Fill(dtnewMarking)
            If Not dtnewMarking.Columns.Contains("TbName") Then
                Cmd = New OleDbCommand("ALTER TABLE NewNotesTagging Add COLUMN TbName memo", sconn)
                If sconn.State <> ConnectionState.Open Then sconn.Open()
                Cmd.CommandType = CommandType.Text
                Cmd.ExecuteNonQuery()
            End If


        Catch ex As Exception
        End Try


        '-------------------For Customize Calculation----------------------------------

        Dim da As OleDbDataAdapter
        Dim Dt3 As DataTable
        Try
            ' The row count of CustomCal decides between two paths. Below 2055 rows the table is
            ' replaced whole from the template; otherwise only one stored path is corrected in
            ' place.
            da = New OleDbDataAdapter("Select Count(*) from CustomCal", sconn)
            Dt3 = New DataTable
            da.Fill(Dt3)
            If Val(Dt3.Rows(0).Item(0).ToString) < 2055 Then
                If sconn.State <> ConnectionState.Open Then sconn.Open()
                ' Opens a second connection to the template database kept under ConnSTR. This
                ' template is the source for every table rebuild in this routine.
                temp_con = New OleDbConnection(ConnSTR & "\template(2012).mdb")
                temp_con.Open()
                ' Cmd still carries the connection left by the last command created above, so the
                ' drop runs against sconn. The old table must be gone before the copy, because
                ' SELECT INTO creates its target table and fails if one already exists.
                Cmd.CommandText = "Drop Table CustomCal"
                Cmd.ExecuteNonQuery()
                Cmd.Connection = temp_con
                ' Runs on the template connection and uses Jet's bracketed external-database
                ' syntax to write the template's CustomCal into another file. That file is built
                ' from the startup folder plus the file name taken from NewConstr, so it is the
                ' same database as sconn only when NewConstr points into that folder.
                Cmd.CommandText = "select * into [;PWD=YOUR_DB_PASSWORD;DATABASE=" & Application.StartupPath & "\Database(2012)\" & dNamespace & "].CustomCal from CustomCal"
                Cmd.ExecuteNonQuery()
                temp_con.Close()
                Try
                    ' After the copy, any row whose FullPath still uses "Good in transit" is
                    ' changed to "Goods in transit". Both strings go through AssignDatabasepChar,
                    ' so the WHERE clause compares values in the same form that is stored.
                    Cmd = New OleDbCommand("Update CustomCal Set FullPath= '" & AssignDatabasepChar("^^Goods in transit^^Classification of inventories [Table]^^Classification of inventories [Abstract]^^Inventories [Abstract]^^Inventories notes [Abstract]^^Subclassification and notes on liabilities and assets [Abstract]^^Disclosure of subclassification and notes on liabilities and assets explanatory [Text Block]^^Notes - Subclassification and notes on liabilities and assets^^Main") & "' where FullPath= '" & AssignDatabasepChar("^^Good in transit^^Classification of inventories [Table]^^Classification of inventories [Abstract]^^Inventories [Abstract]^^Inventories notes [Abstract]^^Subclassification and notes on liabilities and assets [Abstract]^^Disclosure of subclassification and notes on liabilities and assets explanatory [Text Block]^^Notes - Subclassification and notes on liabilities and assets^^Main") & "'", sconn)
                    If sconn.State <> ConnectionState.Open Then sconn.Open()
                    Cmd.CommandType = CommandType.Text
                    Cmd.ExecuteNonQuery()
                Catch ex As Exception
                End Try
            Else
                ' For a table that is already large enough, it first checks in memory with
                ' DataTable.Select whether the old path is present. The UPDATE is issued only when
                ' a match exists, so it does not run needlessly on every start.
                Dt3 = New DataTable
                da = New OleDbDataAdapter("Select FullPath from CustomCal", sconn)
                da.Fill(Dt3)
                If Dt3.Select("FullPath='" & AssignDatabasepChar("^^Good in transit^^Classification of inventories [Table]^^Classification of inventories [Abstract]^^Inventories [Abstract]^^Inventories notes [Abstract]^^Subclassification and notes on liabilities and assets [Abstract]^^Disclosure of subclassification and notes on liabilities and assets explanatory [Text Block]^^Notes - Subclassification and notes on liabilities and assets^^Main") & "'").Length > 0 Then
                    Cmd = New OleDbCommand("Update CustomCal Set FullPath= '" & AssignDatabasepChar("^^Goods in transit^^Classification of inventories [Table]^^Classification of inventories [Abstract]^^Inventories [Abstract]^^Inventories notes [Abstract]^^Subclassification and notes on liabilities and assets [Abstract]^^Disclosure of subclassification and notes on liabilities and assets explanatory [Text Block]^^Notes - Subclassification and notes on liabilities and assets^^Main") & "' where FullPath= '" & AssignDatabasepChar("^^Good in transit^^Classification of inventories [Table]^^Classification of inventories [Abstract]^^Inventories [Abstract]^^Inventories notes [Abstract]^^Subclassification and notes on liabilities and assets [Abstract]^^Disclosure of subclassification and notes on liabilities and assets explanatory [Text Block]^^Notes - Subclassification and notes on liabilities and assets^^Main") & "'", sconn)
                    If sconn.State <> ConnectionState.Open Then sconn.Open()
                    Cmd.CommandType = CommandType.Text
                    Cmd.ExecuteNonQuery()
                End If
            End If
        Catch ex As Exception
            ' Closes the template connection on failure so the template file is not left held
            ' open. On success it was already closed after the copy.
            If temp_con IsNot Nothing Then temp_con.Close()
        End Try
        '--------------------------------------------------------------------------------

        '-------------------For Particulars----------------------------------
        Dim particularsDA As OleDbDataAdapter
        Dim particularsTable As DataTable
        Dim sconn1 As OleDbConnection = Nothing
        Try
            particularsDA = New OleDbDataAdapter("Select * from ParticularsNew", sconn)
            particularsTable = New DataTable
            particularsDA.Fill(particularsTable)
            ' Compares the value in the first column of the first row with 140; this is a stored
            ' value, not a row count. An empty ParticularsNew makes Rows(0) throw, which falls
            ' into the Catch, so no rebuild happens in that case.
            If Val(NullCheckString(particularsTable.Rows(0).Item(0))) <> 140 Then
                If sconn.State <> ConnectionState.Open Then sconn.Open()
                sconn1 = New OleDbConnection(ConnSTR & "\template(2012).mdb")
                sconn1.Open()
                ' The command is pointed back at sconn explicitly, because the CustomCal block may
                ' have left it bound to the template connection, and the drop has to run on the
                ' user database.
                Cmd.Connection = sconn
                Cmd.CommandText = "Drop Table ParticularsNew"
                Cmd.ExecuteNonQuery()
                Cmd.Connection = sconn1
                Cmd.CommandText = "select * into [;PWD=YOUR_DB_PASSWORD;DATABASE=" & Application.StartupPath & "\Database(2012)\" & dNamespace & "].ParticularsNew from ParticularsNew"
                Cmd.ExecuteNonQuery()
                sconn1.Close()
            End If
        Catch ex As Exception
            ' sconn1 is reused by every rebuild block below and is disposed only on failure. On
            ' success each block closes it itself.
            If sconn1 IsNot Nothing Then sconn1.Dispose()
        End Try
        '-------------------

        '-------------------For Disclosures----------------------------------
        Dim DisclosureDA As OleDbDataAdapter
        Dim DisclosuresTable As DataTable
        Try
            DisclosureDA = New OleDbDataAdapter("Select Count(*) from Presentation", sconn)
            DisclosuresTable = New DataTable
            DisclosureDA.Fill(DisclosuresTable)
            ' Any total other than 3614 rows is treated as an outdated Presentation table.
            If Val(NullCheckString(DisclosuresTable.Rows(0).Item(0))) <> 3614 Then
                If sconn.State <> ConnectionState.Open Then sconn.Open()
                sconn1 = New OleDbConnection(ConnSTR & "\template(2012).mdb")
                sconn1.Open()
                Cmd.Connection = sconn
                ' Presentation and Calculation are always dropped and copied as a pair, so both
                ' come from the same template.
                Cmd.CommandText = "Drop Table Presentation"
                Cmd.ExecuteNonQuery()
                Cmd.CommandText = "Drop Table Calculation"
                Cmd.ExecuteNonQuery()
                Cmd.Connection = sconn1
                Cmd.CommandText = "select * into [;PWD=YOUR_DB_PASSWORD;DATABASE=" & Application.StartupPath & "\Database(2012)\" & dNamespace & "].Presentation from Presentation"
                Cmd.ExecuteNonQuery()
                Cmd.CommandText = "select * into [;PWD=YOUR_DB_PASSWORD;DATABASE=" & Application.StartupPath & "\Database(2012)\" & dNamespace & "].Calculation from Calculation"
                Cmd.ExecuteNonQuery()
                sconn1.Close()
            End If
        Catch ex As Exception
            If sconn1 IsNot Nothing Then sconn1.Dispose()
        End Try
        '-------------------

        '-------------------For Disclosures----------------------------------
        Dim DisclosureDA1 As OleDbDataAdapter
        Dim DisclosuresTable1 As DataTable
        Try
            ' A second check looks for a marker row, Id 925 with Flag_N2 set to 3. If the count
            ' query finds no such row, both tables are rebuilt again from the template. After a
            ' rebuild the copied tables are expected to contain the marker, so later runs skip
            ' this block.
            DisclosureDA1 = New OleDbDataAdapter("Select Count(*) from Presentation where Id=925 And Flag_N2=3", sconn)
            DisclosuresTable1 = New DataTable
            DisclosureDA1.Fill(DisclosuresTable1)
            If Val(NullCheckString(DisclosuresTable1.Rows(0).Item(0))) = 0 Then
                If sconn.State <> ConnectionState.Open Then sconn.Open()
                sconn1 = New OleDbConnection(ConnSTR & "\template(2012).mdb")
                sconn1.Open()
                Cmd.Connection = sconn
                Cmd.CommandText = "Drop Table Presentation"
                Cmd.ExecuteNonQuery()
                Cmd.CommandText = "Drop Table Calculation"
                Cmd.ExecuteNonQuery()
                Cmd.Connection = sconn1
                Cmd.CommandText = "select * into [;PWD=YOUR_DB_PASSWORD;DATABASE=" & Application.StartupPath & "\Database(2012)\" & dNamespace & "].Presentation from Presentation"
                Cmd.ExecuteNonQuery()
                Cmd.CommandText = "select * into [;PWD=YOUR_DB_PASSWORD;DATABASE=" & Application.StartupPath & "\Database(2012)\" & dNamespace & "].Calculation from Calculation"
                Cmd.ExecuteNonQuery()
                sconn1.Close()
            End If
        Catch ex As Exception
            If sconn1 IsNot Nothing Then sconn1.Dispose()
        End Try
        '-------------------

        '-------------------For Disclosures----------------------------------
        Dim DisclosureDA2 As OleDbDataAdapter
        Dim DisclosuresTable2 As DataTable
        Try
            ' Same rebuild as the previous block, but triggered when the template marker Id 826
            ' with Flag_N3 = 2 is missing. The three Presentation checks run in order, and a
            ' rebuild done by an earlier one can satisfy the later ones.
            DisclosureDA2 = New OleDbDataAdapter("Select Count(*) from Presentation where Id=826 And Flag_N3=2", sconn)
            DisclosuresTable2 = New DataTable
            DisclosureDA2.Fill(DisclosuresTable2)
            If Val(NullCheckString(DisclosuresTable2.Rows(0).Item(0))) = 0 Then
                If sconn.State <> ConnectionState.Open Then sconn.Open()
                sconn1 = New OleDbConnection(ConnSTR & "\template(2012).mdb")
                sconn1.Open()
                Cmd.Connection = sconn
                Cmd.CommandText = "Drop Table Presentation"
                Cmd.ExecuteNonQuery()
                Cmd.CommandText = "Drop Table Calculation"
                Cmd.ExecuteNonQuery()
                Cmd.Connection = sconn1
                Cmd.CommandText = "select * into [;PWD=YOUR_DB_PASSWORD;DATABASE=" & Application.StartupPath & "\Database(2012)\" & dNamespace & "].Presentation from Presentation"
                Cmd.ExecuteNonQuery()
                Cmd.CommandText = "select * into [;PWD=YOUR_DB_PASSWORD;DATABASE=" & Application.StartupPath & "\Database(2012)\" & dNamespace & "].Calculation from Calculation"
                Cmd.ExecuteNonQuery()
                sconn1.Close()
            End If
        Catch ex As Exception
            If sconn1 IsNot Nothing Then sconn1.Dispose()
        End Try
        '-------------------

        '-------------------For TangibleAssets1----------------------------------

        Dim da6 As OleDbDataAdapter
        Dim Dt6 As DataTable
        Try
            da6 = New OleDbDataAdapter("Select Count(*) from TangibleAssets1", sconn)
            Dt6 = New DataTable
            da6.Fill(Dt6)
            ' Refills the table only when it exists but has no rows. If the table is missing, the
            ' count query throws, and this block does nothing.
            If Val(NullCheckString(Dt6.Rows(0).Item(0))) = 0 Then
                If sconn.State <> ConnectionState.Open Then sconn.Open()
                sconn1 = New OleDbConnection(ConnSTR & "\template(2012).mdb")
                sconn1.Open()
                Cmd.Connection = sconn
                Cmd.CommandText = "Drop Table TangibleAssets1"
                Cmd.ExecuteNonQuery()
                Cmd.Connection = sconn1
                Cmd.CommandText = "select * into [;PWD=YOUR_DB_PASSWORD;DATABASE=" & Application.StartupPath & "\Database(2012)\" & dNamespace & "].TangibleAssets1 from TangibleAssets1"
                Cmd.ExecuteNonQuery()
                sconn1.Close()
            End If
        Catch ex As Exception
            If sconn1 IsNot Nothing Then sconn1.Dispose()
        End Try
        '-------------------

        '-------------------For InTangibleAssets1----------------------------------

        Dim da7 As OleDbDataAdapter
        Dim Dt7 As DataTable
        Try
            da7 = New OleDbDataAdapter("Select Count(*) from InTangibleAssets1", sconn)
            Dt7 = New DataTable
            da7.Fill(Dt7)
            ' Same empty-table refill as for TangibleAssets1, applied to InTangibleAssets1.
            If Val(NullCheckString(Dt7.Rows(0).Item(0))) = 0 Then
                If sconn.State <> ConnectionState.Open Then sconn.Open()
                sconn1 = New OleDbConnection(ConnSTR & "\template(2012).mdb")
                sconn1.Open()
                Cmd.Connection = sconn
                Cmd.CommandText = "Drop Table InTangibleAssets1"
                Cmd.ExecuteNonQuery()
                Cmd.Connection = sconn1
                Cmd.CommandText = "select * into [;PWD=YOUR_DB_PASSWORD;DATABASE=" & Application.StartupPath & "\Database(2012)\" & dNamespace & "].InTangibleAssets1 from InTangibleAssets1"
                Cmd.ExecuteNonQuery()
                sconn1.Close()
            End If
        Catch ex As Exception
            If sconn1 IsNot Nothing Then sconn1.Dispose()
        End Try
        '-------------------

        Dim dtpn As Integer = 0
        Dim da8 As OleDbDataAdapter

        Try
            If sconn.State <> ConnectionState.Open Then sconn.Open()
            Cmd.Connection = sconn
            Try
                da8 = New OleDbDataAdapter("Select Count(*) from PresentationNew", sconn)
                Dim Dt8 As DataTable = New DataTable
                da8.Fill(Dt8)
                ' Val turns the count into a number, and a null count or a failed query both end
                ' up as 0.
                dtpn = CInt(Val(NullCheckString(Dt8.Rows(0).Item(0))))
            Catch ex As Exception
                dtpn = 0
            End Try
            ' With no drop beforehand, this copy relies on SELECT INTO creating PresentationNew.
            ' It is reached when the count was 0, including when the count query itself failed.
            If dtpn = 0 Then
                sconn1 = New OleDbConnection(ConnSTR & "\template(2012).mdb")
                Cmd.Connection = sconn1
                Cmd.CommandText = "select * into [;PWD=YOUR_DB_PASSWORD;DATABASE=" & Application.StartupPath & "\Database(2012)\" & dNamespace & "].PresentationNew from PresentationNew"
                sconn1.Open()
                Cmd.ExecuteNonQuery()
                sconn1.Close()
            End If
        Catch ex As Exception
            If sconn1 IsNot Nothing Then sconn1.Dispose()
        End Try
        '----------------------------------------------------------------------------

        Try 'Added for Completing Additional CY and PY Cols on Opening and Updating Legacy Entities
            AddColumnsOfShareCapital(NewConstr)
        Catch ex As Exception

        End Try

        Try
            ' The three share-capital helpers run in a fixed order, each in its own Try, so a
            ' failure in one does not stop the next.
            AlterColumnsofshareCapital(NewConstr)
        Catch ex As Exception

        End Try

        Try
            AlterColumnsOfShareCapital1(NewConstr)
        Catch ex As Exception

        End Try

        Dim ProfitLossdt As OleDbDataAdapter
        Try
            ProfitLossdt = New OleDbDataAdapter("Select * from Schedules", sconn)
            Dim ProfitLossTable As DataTable
            ProfitLossTable = New DataTable
            ProfitLossdt.Fill(ProfitLossTable)
            ' Exactly 33 rows marks a Schedules table that still lacks the prior-period row. Once
            ' the insert succeeds the table has 34 rows, so the insert is not repeated on later
            ' runs.
            If ProfitLossTable.Rows.Count() = 33 Then
                ' Cmd is reused from whichever block last assigned it; only its text and
                ' connection are replaced here, and its CommandType is not set again.
                Cmd.CommandText = "insert into Schedules(HasSchedule,IsSchedule,DataSchedule,Flag_S1) values('^^Prior period items before tax^^Statement of profit and loss [Abstract]^^Statement of profit and loss^^Main','^^Prior period items [Abstract]^^Additional information on profit and loss account [Abstract]^^Additional information on profit and loss account explanatory [Text Block]^^Notes - Additional information statement of profit and loss^^Main','^^Total prior period items after tax^^Prior period items [Abstract]^^Additional information on profit and loss account [Abstract]^^Additional information on profit and loss account explanatory [Text Block]^^Notes - Additional information statement of profit and loss^^Main','B')"
                Cmd.Connection = sconn
                ' Forces a fresh open of sconn just before the insert and closes it again
                ' afterwards. Later steps therefore reopen the connection themselves when they
                ' need it.
                If sconn.State = ConnectionState.Open Then sconn.Close()
                sconn.Open()
                Cmd.ExecuteNonQuery()
                sconn.Close()
            End If
        Catch ex As Exception

        End Try

        Dim dtmp2 As OleDbDataAdapter
        Try
            ' Probes CompanyMas for its column list. Three settings columns are then added one by
            ' one where missing, which keeps older databases compatible with the current column
            ' set.
            dtmp2 = New OleDbDataAdapter("Select top 1 * from CompanyMas", sconn)
            Dim dt2019tmp2 As DataTable
            dt2019tmp2 = New DataTable
            dtmp2.Fill(dt2019tmp2)
            If dt2019tmp2.Columns.Contains("Backup_Message") = False Then
                Cmd = New OleDbCommand("ALTER TABLE CompanyMas Add COLUMN Backup_Message Decimal(1,0)", sconn)
                If sconn.State <> ConnectionState.Open Then sconn.Open()
                Cmd.CommandType = CommandType.Text
                Cmd.ExecuteNonQuery()
            End If
            If dt2019tmp2.Columns.Contains("Save_Location") = False Then
                Cmd = New OleDbCommand("ALTER TABLE CompanyMas Add COLUMN Save_Location Decimal(1,0)", sconn)
                If sconn.State <> ConnectionState.Open Then sconn.Open()
                Cmd.CommandType = CommandType.Text
                Cmd.ExecuteNonQuery()
            End If
            If dt2019tmp2.Columns.Contains("Backup_Location") = False Then
                Cmd = New OleDbCommand("ALTER TABLE CompanyMas Add COLUMN Backup_Location memo", sconn)
                If sconn.State <> ConnectionState.Open Then sconn.Open()
                Cmd.CommandType = CommandType.Text
                Cmd.ExecuteNonQuery()
            End If
        Catch ex As Exception

        End Try
        '--------------------------------------------------
        Try
            ' TableExistOrNot is asked about AdvanceSetting for this same database path. The table
            ' is created only when that call reports it absent.
            If TableExistOrNot("AdvanceSetting", NewConstr) = False Then
                Cmd = New OleDbCommand("Create Table AdvanceSetting([ID] AUTOINCREMENT,[AllBorder] number,[PageLayout] number,[Flag1] number,[Flag2] number,[Flag3] number, [Flag4] TEXT(255) ,[Flag5] TEXT(255))", sconn)
                If sconn.State <> ConnectionState.Open Then sconn.Open()
                Cmd.CommandType = CommandType.Text
                Cmd.ExecuteNonQuery()
                Cmd.Dispose()
                ' Seeds the new table with a single row of zeros and empty strings, so code
                ' reading these settings finds one row to use. Because this happens only together
                ' with CREATE TABLE, a database that already has the table never gets a second
                ' row.
                Cmd = New OleDbCommand("insert into AdvanceSetting(AllBorder,PageLayout,Flag1,Flag2,Flag3,Flag4,Flag5) values(0,0,0,0,0,'','')", sconn)
                If sconn.State <> ConnectionState.Open Then sconn.Open()
                Cmd.CommandType = CommandType.Text
                Cmd.ExecuteNonQuery()
                Cmd.Dispose()
            End If
        Catch ex As Exception

        End Try
        '--------------------------------------------------------------------------------

    End Sub
#End Region


End Class
