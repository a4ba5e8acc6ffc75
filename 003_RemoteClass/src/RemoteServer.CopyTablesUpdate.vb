' Copies a company's master tables from the nearest usable earlier year's Jet database into a
' target year's database, and upgrades a company database's schema in place. CopyTables steps back
' one year at a time from the target year and uses the first earlier file that exists and has
' company rows. It drops the target's copies of five tables, then recreates them with SELECT INTO
' run on the source connection. CreateCompAndCopyTables runs CopyComp before that copy.
' UpdateDatabase2011 and AlterColumnsofshareCapital work on an open connection looked up in ht_Con
' by its connection string: UpdateDatabase2011 adds missing columns and retypes others, and it
' uses TableExistOrNot to decide whether to create AdvanceSetting.
Imports System.Data.OleDb
Imports System.IO
Imports System.Windows.Forms

Partial Public Class RemoteServer
    Inherits MarshalByRefObject
    Implements IDisposable

    ''' <summary>
    ''' Global_Comp is the company database's file name without the .mdb extension, and yyear is the
    ''' target year; the target file is Database(yyear)\Global_Comp.mdb under the startup folder.
    ''' Nothing is returned. A failing statement is shown in a message box, logged or ignored, and
    ''' the method goes on with the next statement.
    ''' </summary>
    Public Sub CopyTables(ByVal Global_Comp As String, ByVal yyear As String)
        'Copy tables from curr coy to new coy
        Dim CurrYearPath As String = ""
        Dim PrevYearPath As String = ""

        Dim CurrYear As String = yyear
        ' dbcomptemp works on the source (earlier year) file and dbcomp on the target file;
        ' NewConstr and NewConstr1 start empty and are then passed as the first argument of every
        ' call on the matching object.
        Dim dbcomptemp As New RemoteClass.RemoteServer
        Dim dbcomp As New RemoteClass.RemoteServer
        Dim NewConstr As String = ""
        Dim NewConstr1 As String = ""

        ' Global_Comp is concatenated into file paths and into the bracketed database reference of
        ' the SELECT INTO statements, so anything other than a bare file name stops the method
        ' before any file is touched.
        If Not IsPlainFileName(Global_Comp) Then
            Exit Sub
        End If

        ' Example: yyear "2014" gives <StartupPath>\Database(2014)\; this path stays fixed for the
        ' whole loop while CurrYear moves back.
        CurrYearPath = Application.StartupPath & "\Database(" & yyear.ToString & ")" & "\"
        Dim SQLStr As String

        ' Each pass steps one year back. With yyear 2014 the candidates are Database(2013),
        ' Database(2012), then the plain Database folder for 2011; reaching 2010 ends the method
        ' without copying anything.
        While True
            CurrYear = (Val(CurrYear) - 1).ToString
            If CurrYear = "2011" Then
                PrevYearPath = Application.StartupPath & "\Database\"
            ElseIf Val(CurrYear) >= 2012 Then
                PrevYearPath = Application.StartupPath & "\Database(" & Val(CurrYear).ToString & ")" & "\"
                ' CurrYearPath does not change between passes, so if the target file is missing,
                ' every pass for 2012 and later is skipped until CurrYear reaches 2011, where this
                ' check is not made.
                If Not File.Exists(CurrYearPath & Global_Comp & ".mdb") Then
                    Continue While
                End If
            Else
                Exit Sub
            End If

            ' A source file that does not exist sends control past End If to the next pass, one
            ' year earlier.
            If File.Exists(PrevYearPath & Global_Comp & ".mdb") Then
                dbcomptemp.InitialiseConn(NewConstr, "Provider=Microsoft.Jet.OLEDB.4.0;user id=admin;Jet OLEDB:Database Password=<DB_PASSWORD>;Data Source=" & PrevYearPath & Global_Comp & ".mdb", Application.StartupPath, 0)
                dbcomp.InitialiseConn(NewConstr1, "Provider=Microsoft.Jet.OLEDB.4.0;user id=admin;Jet OLEDB:Database Password=<DB_PASSWORD>;Data Source=" & CurrYearPath & Global_Comp & ".mdb", Application.StartupPath, 0)


                ' If this query throws, the empty Catch swallows it and this year is used as the
                ' source anyway, the same as when rows were found.
                Try
                    Dim dtDataTable As DataTable

                    ' If this year's company table is empty, the search moves to the year before
                    ' while the current year's tables are still in place.
                    dbcomptemp.GetDataTable(NewConstr, "select Id from CompanyMas", errorMessage, dtDataTable, "tbl")
                    If dtDataTable.Rows.Count = 0 Then
                        Continue While
                    End If
                Catch ex As Exception

                End Try

                ' The target's tables are dropped first because SELECT INTO creates its
                ' destination table and fails when that table already exists. Drop Table reports
                ' no affected rows, so success here rests on errorMessage being empty after the
                ' call.
                Try
                    SQLStr = ""

                    ' An exception from any of the first three drops skips the remaining drops,
                    ' but the copy block below still runs, because it has its own Try.
                    SQLStr = "Drop Table CompanyMas"
                    If dbcomp.ExecuteNonQueryNew(NewConstr1, SQLStr, errorMessage, Nothing) > 0 Or errorMessage.Trim = "" Then
                    Else
                        MessageBox.Show(errorMessage)
                    End If

                    SQLStr = "Drop Table DirectorMas"
                    If dbcomp.ExecuteNonQueryNew(NewConstr1, SQLStr, errorMessage, Nothing) > 0 Or errorMessage.Trim = "" Then
                    Else
                        MessageBox.Show(errorMessage)
                    End If

                    SQLStr = "Drop Table Users"
                    If dbcomp.ExecuteNonQueryNew(NewConstr1, SQLStr, errorMessage, Nothing) > 0 Or errorMessage.Trim = "" Then
                    Else
                        MessageBox.Show(errorMessage)
                    End If

                    ' NewNotesTagging and DefinitionMasterNew each get their own Try, so a failure
                    ' on either does not skip what follows; a failed drop of DefinitionMasterNew
                    ' is ignored without any message.
                    Try
                        SQLStr = "Drop Table NewNotesTagging"
                        If dbcomp.ExecuteNonQueryNew(NewConstr1, SQLStr, errorMessage, Nothing) > 0 Or errorMessage.Trim = "" Then
                        Else
                            WriteLog(errorMessage & ":" & SQLStr)
                            MessageBox.Show(errorMessage)
                        End If
                    Catch ex As Exception

                    End Try

                    Try
                        SQLStr = "Drop Table DefinitionMasterNew"
                        If dbcomp.ExecuteNonQueryNew(NewConstr1, SQLStr, errorMessage, Nothing) > 0 Or errorMessage.Trim = "" Then
                        Else

                        End If
                    Catch ex As Exception

                    End Try

                Catch ex As Exception

                End Try
                Try

                    ' The bracketed prefix names the target .mdb as an external database, so the
                    ' statement runs on the source connection and creates CompanyMas in the target
                    ' file filled with the source rows.
                    SQLStr = "select * into [;PWD=<DB_PASSWORD>;DATABASE=" & CurrYearPath & Global_Comp & ".mdb].CompanyMas from CompanyMas"
                    If dbcomptemp.ExecuteNonQueryNew(NewConstr, SQLStr, errorMessage, Nothing) > 0 Or errorMessage.Trim = "" Then
                        ' This Update runs on the source connection, so the earlier year's
                        ' CompanyMas gets Flag_C1 set to '0'; the copy just made in the target
                        ' keeps the values it had.
                        dbcomptemp.ExecuteNonQueryNew(NewConstr, "Update CompanyMas set Flag_C1='0'", errorMessage, Nothing)
                    Else
                        MessageBox.Show(errorMessage)
                    End If

                    SQLStr = "select * into [;PWD=<DB_PASSWORD>;DATABASE=" & CurrYearPath & Global_Comp & ".mdb].DirectorMas from DirectorMas"
                    If dbcomptemp.ExecuteNonQueryNew(NewConstr, SQLStr, errorMessage, Nothing) > 0 Or errorMessage.Trim = "" Then
                    Else
                        MessageBox.Show(errorMessage)
                    End If

                    SQLStr = "select * into [;PWD=<DB_PASSWORD>;DATABASE=" & CurrYearPath & Global_Comp & ".mdb].Users from Users"
                    If dbcomptemp.ExecuteNonQueryNew(NewConstr, SQLStr, errorMessage, Nothing) > 0 Or errorMessage.Trim = "" Then
                    Else
                        MessageBox.Show(errorMessage)
                    End If

                    Try
                        ' Only the source year's taxonomy rows are copied. Example: target 2014
                        ' with source 2013 copies rows with Yyear=2013, then the Update below
                        ' rewrites their Yyear to 2014 in the target.
                        SQLStr = "select * into [;PWD=<DB_PASSWORD>;DATABASE=" & CurrYearPath & Global_Comp & ".mdb].NewNotesTagging from NewNotesTagging where ElementName='^^Taxonomy^^' and Yyear=" & CurrYear
                        If dbcomptemp.ExecuteNonQueryNew(NewConstr, SQLStr, errorMessage, Nothing) > 0 Or errorMessage.Trim = "" Then
                            ' NewNotesTagging was created in the target file through the source
                            ' connection after this target connection was opened, so the
                            ' connection is closed and opened again before the Update runs on it.
                            CloseConnections(NewConstr1)
                            dbcomp.InitialiseConn(NewConstr1, "Provider=Microsoft.Jet.OLEDB.4.0;user id=admin;Jet OLEDB:Database Password=<DB_PASSWORD>;Data Source=" & CurrYearPath & Global_Comp & ".mdb", Application.StartupPath, 0)
                            SQLStr = "update NewNotesTagging set Yyear=" & Val(yyear).ToString & " where ElementName='^^Taxonomy^^'"
                            If dbcomp.ExecuteNonQueryNew(NewConstr1, SQLStr, errorMessage, Nothing) > 0 Or errorMessage.Trim = "" Then
                            Else
                                WriteLog(errorMessage & ":" & SQLStr)
                                MessageBox.Show(errorMessage)
                            End If
                        End If
                    Catch ex As Exception

                    End Try

                    Try
                        SQLStr = "select * into [;PWD=<DB_PASSWORD>;DATABASE=" & CurrYearPath & Global_Comp & ".mdb].DefinitionMasterNew from DefinitionMasterNew"
                        If dbcomptemp.ExecuteNonQueryNew(NewConstr, SQLStr, errorMessage, Nothing) > 0 Or errorMessage.Trim = "" Then
                        Else

                        End If
                    Catch ex As Exception

                    End Try
                Catch ex As Exception

                End Try

                ' Once a source year has been processed, the loop ends, whatever the individual
                ' statements reported.
                Exit While

            End If
        End While
    End Sub

    ''' <summary>
    ''' Accepts a name only when it is non-empty, has no character that Path reports as invalid in a
    ''' file name, contains neither ']' nor ';', and has no directory part. Those two characters
    ''' close or separate parts of the [;PWD=...;DATABASE=...] reference that CopyTables builds
    ''' around the name.
    ''' </summary>
    Private Shared Function IsPlainFileName(ByVal name As String) As Boolean
        If String.IsNullOrEmpty(name) Then Return False
        If name.IndexOfAny(Path.GetInvalidFileNameChars()) >= 0 Then Return False
        If name.IndexOfAny(New Char() {"]"c, ";"c}) >= 0 Then Return False
        Return Path.GetFileName(name) = name
    End Function

    ''' <summary>
    ''' CopyComp runs before CopyTables with the same company and year; CopyTables then drops and
    ''' refills tables in Database(CurrYear)\Global_Comp.mdb from an earlier year.
    ''' </summary>
    Public Sub CreateCompAndCopyTables(ByVal Global_Comp As String, ByVal CurrYear As String)
        CopyComp(Global_Comp, CurrYear)
        CopyTables(Global_Comp, CurrYear)
    End Sub
    ''' <summary>
    ''' change datatype of columns
    ''' </summary>
    ''' <param name="NewConstr"></param>
    ''' <remarks></remarks>
    Private Sub AlterColumnsofshareCapital(ByVal NewConstr As String)
        ' NewConstr is the key into ht_Con, and when no connection is registered under it, the
        ' method does nothing. Each of the seven ALTER statements on DetailsOfShareCapital has its
        ' own Try, so a column that is missing or cannot be converted to Double does not stop the
        ' others; errors are dropped without being reported.
        Dim oledbCon As OleDbConnection = Nothing
        Dim Str As String = NewConstr.Substring(NewConstr.LastIndexOf("\") + 1)
        If ht_Con(NewConstr) IsNot Nothing Then
            oledbCon = DirectCast(ht_Con(NewConstr), OleDbConnection)
            Try

                Dim cmd As New OleDbCommand("ALTER TABLE DetailsOfShareCapital ALTER COLUMN AuthorisedNumOfShare Double", oledbCon)
                ' The shared connection may be closed, so each command opens it when needed; the
                ' method never closes it afterwards.
                If oledbCon.State <> ConnectionState.Open Then
                    oledbCon.Open()
                End If
                cmd.CommandType = CommandType.Text
                cmd.ExecuteNonQuery()
            Catch ex5 As Exception
                Dim oldmsg As String = ex5.Message
            End Try
            Try

                Dim cmd As New OleDbCommand("ALTER TABLE DetailsOfShareCapital ALTER COLUMN IssuedNumOfShare Double", oledbCon)
                If oledbCon.State <> ConnectionState.Open Then
                    oledbCon.Open()
                End If
                cmd.CommandType = CommandType.Text
                cmd.ExecuteNonQuery()
            Catch ex5 As Exception
                Dim oldmsg As String = ex5.Message
            End Try
            Try

                Dim cmd As New OleDbCommand("ALTER TABLE DetailsOfShareCapital ALTER COLUMN SubscribedNumOfShare Double", oledbCon)
                If oledbCon.State <> ConnectionState.Open Then
                    oledbCon.Open()
                End If
                cmd.CommandType = CommandType.Text
                cmd.ExecuteNonQuery()
            Catch ex5 As Exception
                Dim oldmsg As String = ex5.Message
            End Try
            Try

                Dim cmd As New OleDbCommand("ALTER TABLE DetailsOfShareCapital ALTER COLUMN PaidupNumOfShare Double", oledbCon)
                If oledbCon.State <> ConnectionState.Open Then
                    oledbCon.Open()
                End If
                cmd.CommandType = CommandType.Text
                cmd.ExecuteNonQuery()
            Catch ex5 As Exception
                Dim oldmsg As String = ex5.Message
            End Try
            Try

                Dim cmd As New OleDbCommand("ALTER TABLE DetailsOfShareCapital ALTER COLUMN ShareReserved Double", oledbCon)
                If oledbCon.State <> ConnectionState.Open Then
                    oledbCon.Open()
                End If
                cmd.CommandType = CommandType.Text
                cmd.ExecuteNonQuery()
            Catch ex5 As Exception
                Dim oldmsg As String = ex5.Message
            End Try
            Try

                Dim cmd As New OleDbCommand("ALTER TABLE DetailsOfShareCapital ALTER COLUMN SubscribedNumOfShareNotpaidup Double", oledbCon)
                If oledbCon.State <> ConnectionState.Open Then
                    oledbCon.Open()
                End If
                cmd.CommandType = CommandType.Text
                cmd.ExecuteNonQuery()
            Catch ex5 As Exception
                Dim oldmsg As String = ex5.Message
            End Try
            Try

                Dim cmd As New OleDbCommand("ALTER TABLE DetailsOfShareCapital ALTER COLUMN SubscribedNumOfSharepaidup Double", oledbCon)
                If oledbCon.State <> ConnectionState.Open Then
                    oledbCon.Open()
                End If
                cmd.CommandType = CommandType.Text
                cmd.ExecuteNonQuery()
            Catch ex5 As Exception
                Dim oldmsg As String = ex5.Message
            End Try
        End If
    End Sub


    ''' <summary>
    ''' Updates the database in current financial year tables and columns according to application for e-form/login
    ''' </summary>
    ''' <param name="NewConstr"></param>
    ''' <remarks></remarks>
    Public Sub UpdateDatabase2011(ByVal NewConstr As String, ByVal compid As Integer, ByRef msg As String)

        ' UpdateDatabaseSingle runs for compid before the connection lookup, so it runs even when
        ' the method then exits with NoConnectionAvailable.
        mdl_updateDatabaseAtLogin.UpdateDatabaseSingle(compid)

        Dim oledbCon As OleDbConnection = Nothing
        Dim Str As String = NewConstr.Substring(NewConstr.LastIndexOf("\") + 1)
        ' NewConstr serves both as the ht_Con key here and as the connection string for
        ' TableExistOrNot further down, which opens its own connection with it.
        If ht_Con(NewConstr) IsNot Nothing Then
            oledbCon = DirectCast(ht_Con(NewConstr), OleDbConnection)
        Else
            msg = "NoConnectionAvailable"
            Exit Sub
        End If

        '-------- change Flag3 column to text ------

        Try
            ' This ALTER runs on every call without checking the current type; any error is
            ' discarded and the later steps still run.
            Dim cmd As New OleDbCommand("ALTER TABLE FixedAssets ALTER COLUMN Flag3 Text", oledbCon)
            If oledbCon.State <> ConnectionState.Open Then
                oledbCon.Open()
            End If
            cmd.CommandType = CommandType.Text
            cmd.ExecuteNonQuery()
        Catch ex1 As Exception
            Dim oldmsg As String = ex1.Message
        End Try

        '--------- add care amc column in fixed asset table with memo datatype ------

        Try
            ' Whether a column exists is judged from the Columns of the DataTable filled by a
            ' top-1 query, and the ALTER is issued only when the name is absent, so repeated calls
            ' leave an already upgraded table as it is.
            Dim cmd As New OleDbCommand("Select top 1 * from FixedAssets", oledbCon)
            Dim ad As New OleDbDataAdapter(cmd)
            Dim ds As New DataTable

            ad.Fill(ds)
            If ds.Columns.Contains("Flag7") Then
            Else
                'alter table 
                Dim cmd1 As New OleDbCommand("ALTER TABLE FixedAssets Add COLUMN Flag7 memo", oledbCon)

                If oledbCon.State <> ConnectionState.Open Then
                    oledbCon.Open()
                End If
                cmd1.CommandType = CommandType.Text
                cmd1.ExecuteNonQuery()
            End If
        Catch exp As Exception
            Dim oldmsg As String = exp.Message
        End Try
        '--------- add columns in tagdata table for lineitem -----

        Try
            ' All five TagData columns share one Try: if a step throws, the columns checked after
            ' it are not added on this call, and a later call adds them because each one is
            ' checked again by name.
            Dim cmd As New OleDbCommand("Select top 1 * from TagData", oledbCon)
            Dim ad As New OleDbDataAdapter(cmd)
            Dim ds As New DataTable

            ad.Fill(ds)
            If ds.Columns.Contains("TbName") Then
            Else
                'alter table 
                Dim cmd1 As New OleDbCommand("ALTER TABLE TagData Add COLUMN TbName memo", oledbCon)

                If oledbCon.State <> ConnectionState.Open Then
                    oledbCon.Open()
                End If
                cmd1.CommandType = CommandType.Text
                cmd1.ExecuteNonQuery()
            End If
            If ds.Columns.Contains("LineItemName") Then
            Else
                'alter table 
                Dim cmd1 As New OleDbCommand("ALTER TABLE TagData Add COLUMN LineItemName memo", oledbCon)

                If oledbCon.State <> ConnectionState.Open Then
                    oledbCon.Open()
                End If
                cmd1.CommandType = CommandType.Text
                cmd1.ExecuteNonQuery()
            End If
            If ds.Columns.Contains("IsTotal") Then
            Else
                'alter table 
                Dim cmd1 As New OleDbCommand("ALTER TABLE TagData Add COLUMN IsTotal Decimal(2,0)", oledbCon)

                If oledbCon.State <> ConnectionState.Open Then
                    oledbCon.Open()
                End If
                cmd1.CommandType = CommandType.Text
                cmd1.ExecuteNonQuery()
            End If
            If ds.Columns.Contains("HybridId") Then
            Else
                'alter table 
                Dim cmd1 As New OleDbCommand("ALTER TABLE TagData Add COLUMN HybridId Decimal(2,0) default 0", oledbCon)
                If oledbCon.State <> ConnectionState.Open Then
                    oledbCon.Open()
                End If
                cmd1.CommandType = CommandType.Text
                cmd1.ExecuteNonQuery()
                ' Rows already in TagData are set to 0 explicitly right after the column is added,
                ' so they hold 0 without relying on the DEFAULT clause.
                cmd1.CommandText = "Update TagData Set HybridId=0"
                cmd1.CommandType = CommandType.Text
                cmd1.ExecuteNonQuery()
            End If
            If ds.Columns.Contains("TbRoleName") Then
            Else
                'alter table 
                Dim cmd1 As New OleDbCommand("ALTER TABLE TagData Add COLUMN TbRoleName memo", oledbCon)

                If oledbCon.State <> ConnectionState.Open Then
                    oledbCon.Open()
                End If
                cmd1.CommandType = CommandType.Text
                cmd1.ExecuteNonQuery()
            End If
        Catch exp As Exception
            Dim oldmsg As String = exp.Message
        End Try

        '--------- add backup at login and backup location ---

        Try
            
            ' Same pattern for CompanyMas: Backup_Message and Save_Location are one-digit decimals
            ' and Backup_Location is a memo; an exception skips the columns after it in this
            ' block.
            Dim cmd As New OleDbCommand("Select top 1 * from CompanyMas", oledbCon)
            Dim ad As New OleDbDataAdapter(cmd)
            Dim ds As New DataTable

            ad.Fill(ds)
            If ds.Columns.Contains("Backup_Message") Then
            Else
                'alter table 
                Dim cmd1 As New OleDbCommand("ALTER TABLE CompanyMas Add COLUMN Backup_Message Decimal(1,0)", oledbCon)

                If oledbCon.State <> ConnectionState.Open Then
                    oledbCon.Open()
                End If
                cmd1.CommandType = CommandType.Text
                cmd1.ExecuteNonQuery()
            End If
            If ds.Columns.Contains("Save_Location") Then
            Else
                'alter table 
                Dim cmd1 As New OleDbCommand("ALTER TABLE CompanyMas Add COLUMN Save_Location Decimal(1,0)", oledbCon)

                If oledbCon.State <> ConnectionState.Open Then
                    oledbCon.Open()
                End If
                cmd1.CommandType = CommandType.Text
                cmd1.ExecuteNonQuery()
            End If

            If ds.Columns.Contains("Backup_Location") Then
            Else

                'alter table 
                Dim cmd1 As New OleDbCommand("ALTER TABLE CompanyMas Add COLUMN Backup_Location memo", oledbCon)

                If oledbCon.State <> ConnectionState.Open Then
                    oledbCon.Open()
                End If
                cmd1.CommandType = CommandType.Text
                cmd1.ExecuteNonQuery()
            End If
        Catch exp As Exception
            Dim oldmsg As String = exp.Message
        End Try


        '------------add AdvanceSetting table for borderline and pagelayouts

        Try
            ' The single default row of zeros and empty strings is inserted only right after the
            ' table is created, so an AdvanceSetting table that already exists keeps whatever rows
            ' it has.
            If TableExistOrNot("AdvanceSetting", NewConstr) = False Then

                Dim cmd As New OleDbCommand("Create Table AdvanceSetting([ID] AUTOINCREMENT,[AllBorder] number,[PageLayout] number,[Flag1] number,[Flag2] number,[Flag3] number, [Flag4] TEXT(255) ,[Flag5] TEXT(255))", oledbCon)
                If oledbCon.State <> ConnectionState.Open Then
                    oledbCon.Open()
                End If
                cmd.CommandType = CommandType.Text
                cmd.ExecuteNonQuery()
                cmd.Dispose()
                Dim cmd1 As New OleDbCommand("insert into AdvanceSetting(AllBorder,PageLayout,Flag1,Flag2,Flag3,Flag4,Flag5) values(0,0,0,0,0,'','')", oledbCon)
                If oledbCon.State <> ConnectionState.Open Then
                    oledbCon.Open()
                End If
                cmd1.CommandType = CommandType.Text
                cmd1.ExecuteNonQuery()
                cmd1.Dispose()
            End If
        Catch exp As Exception
            Dim oldmsg As String = exp.Message
        End Try



    End Sub


    Private Sub getcompdata(ByVal strr As String)
    End Sub
    ''' <summary>
    ''' Opens its own connection from Constr, separate from the ht_Con connections, and scans the
    ''' schema's Tables collection for an entry of type TABLE whose trimmed name equals tblName. The
    ''' comparison is case-sensitive, and views and system tables do not count. Any exception, such
    ''' as a connection string that cannot be opened, ends the function with Boolean's default,
    ''' False.
    ''' </summary>
    Public Function TableExistOrNot(ByVal tblName As String, ByVal Constr As String) As Boolean
        Try
            Using oledbCon As New OleDbConnection(Constr)
                If oledbCon.State = ConnectionState.Closed Then
                    oledbCon.Open()
                End If
                Dim tbl As Object = oledbCon.GetSchema("Tables")

                ' The Using block disposes of the connection on the early Return True as well.
                For Each row As DataRow In tbl.Rows
                    If row("TABLE_TYPE").ToString().Trim() = ("TABLE".ToString.Trim) And row("TABLE_NAME").ToString().Trim() = tblName.ToString.Trim Then
                        'Table with same name exist.
                        Return True
                    End If
                Next
                oledbCon.Close()
                oledbCon.Dispose()
                Return False
            End Using
        Catch ex As Exception
        End Try
    End Function

End Class
