' Brings an existing company Access database up to the schema and reference data this server
' expects for a given year. UpdateDatabaseCommon takes the open connection already registered for
' the database path, then runs a long chain of independent steps, each in its own Try block, so a
' failing step is swallowed or logged and the next one still runs. Most steps read one row from a
' table and add a column only when the returned DataTable lacks it, so running the routine again
' leaves those tables unchanged. DesignationMas or ParticularsNew can instead be replaced
' wholesale from the year's template through RefreshTableFromTemplate, which
' CanEmbedInDatabasePath and a character check guard because the year and path go straight into
' SQL text.
Imports RegistrationCommn
Imports System.Runtime.Remoting.Channels
Imports System.Runtime.Remoting.Channels.Tcp
Imports System.IO
Imports System.Data.OleDb
Imports System.Runtime.Serialization.Formatters.Binary
Imports ConditionalFormat
Imports System.Windows.Forms
Partial Public Class RemoteServer
    Inherits MarshalByRefObject

    Implements IDisposable


    ''' <summary>
    ''' Replaces Table in the company database (oldCon, open) with the one in the year's template,
    ''' e.g. ConnSTR & "\template(2017).mdb". The template connection writes into the external
    ''' database named in brackets, the company file itself, under Table & "Tmp". SELECT INTO fails
    ''' if its target exists, so the company's table is dropped only once that copy is in place.
    ''' </summary>
    Private Sub RefreshTableFromTemplate(ByVal oldCon As OleDbConnection, ByVal CmdNew As OleDbCommand, ByVal CYyear As String, ByVal Table As String)
        Dim NewCon As New OleDbConnection(GlobalVar.ConnSTR & "\template(" & CYyear & ").mdb")
        ' The caller's command object is reused, so its earlier Connection and CommandText are
        ' overwritten here and stay pointed at the company connection when this method returns.
        CmdNew.Connection = NewCon
        CmdNew.CommandText = "select * into [;PWD=YOUR_DB_PASSWORD;DATABASE=" & oldCon.DataSource & "]." & Table & "Tmp from " & Table
        ' If opening the template or the copy throws, Finally still closes and disposes the
        ' template connection. The exception then reaches the caller before any Drop Table runs,
        ' so the company's table is left as it was.
        Try
            NewCon.Open()
            CmdNew.ExecuteNonQuery()
        Finally
            NewCon.Close()
            NewCon.Dispose()
        End Try

        ' The remaining statements run on the company connection, which must already be open; both
        ' callers in UpdateDatabaseCommon open it just before the call.
        CmdNew.Connection = oldCon
        ' The original must be gone before the next SELECT INTO can recreate a table under the
        ' same name.
        CmdNew.CommandText = "Drop Table " & Table
        CmdNew.ExecuteNonQuery()
        ' Copies the template rows back under the original name. If this statement fails after the
        ' drop, the data survives only in the Tmp table.
        CmdNew.CommandText = "select * into " & Table & " from " & Table & "Tmp"
        CmdNew.ExecuteNonQuery()
        ' Removing the Tmp table lets a later refresh of the same table create it again, since the
        ' first SELECT INTO in this method would fail if it still existed.
        CmdNew.CommandText = "Drop Table " & Table & "Tmp"
        CmdNew.ExecuteNonQuery()
    End Sub

    ''' <summary>
    ''' NewConstr is the full path of the company database and is also the key into GlobalVar.ht_Con
    ''' and the argument passed to the helper steps. CYyear selects the template file and the
    ''' year-specific branches. msg is only set when no connection is registered.
    ''' </summary>
    Public Sub UpdateDatabaseCommon(ByVal NewConstr As String, ByRef msg As String, ByVal CYyear As String)
        Dim oldCon As OleDbConnection = Nothing
        Dim CmdNew As OleDbCommand
        ' Takes the text after the last backslash, e.g. "D:\Data\Co1.mdb" gives "Co1.mdb"; with no
        ' backslash LastIndexOf returns -1, so the whole string is kept.
        Dim CmpName As String = NewConstr.Substring(NewConstr.LastIndexOf("\") + 1)

        ' The connection must already be registered under exactly this path. When the lookup
        ' yields Nothing, the caller gets "NoConnectionAvailable" and no step runs.
        If GlobalVar.ht_Con(NewConstr) IsNot Nothing Then
            oldCon = GlobalVar.ht_Con(NewConstr)
        Else
            msg = "NoConnectionAvailable"
            Exit Sub
        End If

        ' AddTablesCommon and getcompdata run before any schema probe, and their failures are
        ' ignored.
        Try
            AddTablesCommon(NewConstr, CYyear)
        Catch ex As Exception
        End Try

        Try
            getcompdata(NewConstr)
        Catch ex As Exception

        End Try

        ' These ALTER COLUMN steps change the column types in place. Any error, such as a missing
        ' table, is swallowed and the step skipped. Each step opens oldCon only when it is not
        ' already open, so the connection is normally left open for later steps.
        Try
            CmdNew = New OleDbCommand("ALTER TABLE Footnotes " & "ALTER COLUMN ElementName memo", oldCon)
            If oldCon.State <> ConnectionState.Open Then
                oldCon.Open()
            End If
            CmdNew.CommandType = CommandType.Text
            CmdNew.ExecuteNonQuery()
        Catch ex As Exception
        End Try

        Try
            CmdNew = New OleDbCommand("ALTER TABLE TangibleAssets " & "ALTER COLUMN Flag3 Text", oldCon)
            If oldCon.State <> ConnectionState.Open Then
                oldCon.Open()
            End If
            CmdNew.CommandType = CommandType.Text
            CmdNew.ExecuteNonQuery()
        Catch ex As Exception
        End Try

        Try
            CmdNew = New OleDbCommand("ALTER TABLE InTangibleAssets " & "ALTER COLUMN Flag3 Text", oldCon)
            If oldCon.State <> ConnectionState.Open Then
                oldCon.Open()
            End If
            CmdNew.CommandType = CommandType.Text
            CmdNew.ExecuteNonQuery()
        Catch ex As Exception
        End Try

        Try
            CmdNew = New OleDbCommand("ALTER TABLE TagData " & "ALTER COLUMN Amount memo", oldCon)
            If oldCon.State <> ConnectionState.Open Then
                oldCon.Open()
            End If
            CmdNew.CommandType = CommandType.Text
            CmdNew.ExecuteNonQuery()
        Catch ex As Exception
        End Try

        ' An empty companyMas triggers CopyTables with the file name up to its first dot, e.g.
        ' "Co1.mdb" gives "Co1".
        Try

            Dim cmday As OleDbDataAdapter
            cmday = New OleDbDataAdapter("Select top 1 * from companyMas", oldCon)

            Dim CompmasManula As DataTable = New DataTable()
            cmday.Fill(CompmasManula)
            Dim tar() As String
            tar = CmpName.Split(".")
            If CompmasManula.Rows.Count = 0 Then
                CopyTables(tar(0), CYyear)
            End If

        Catch ex As Exception
        End Try

        ' Selecting TOP 1 is enough to learn the column list, because Fill still builds the
        ' columns from the result schema when the table has no rows. All five TagData columns
        ' share one Try, so if one ALTER fails, the columns after it wait for a later run.
        Try

            Dim cmday1 As OleDbDataAdapter
            cmday1 = New OleDbDataAdapter("Select top 1 * from TagData", oldCon)

            Dim TagMasdt As DataTable = New DataTable()
            cmday1.Fill(TagMasdt)

            If TagMasdt.Columns.Contains("TbName") = False Then
                CmdNew = New OleDbCommand("ALTER TABLE TagData Add " & "COLUMN TbName memo", oldCon)
                If oldCon.State <> ConnectionState.Open Then
                    oldCon.Open()
                End If
                CmdNew.CommandType = CommandType.Text
                CmdNew.ExecuteNonQuery()
            End If

            If TagMasdt.Columns.Contains("LineItemName") = False Then
                CmdNew = New OleDbCommand("ALTER TABLE TagData Add " & "COLUMN LineItemName memo", oldCon)
                If oldCon.State <> ConnectionState.Open Then
                    oldCon.Open()
                End If
                CmdNew.CommandType = CommandType.Text
                CmdNew.ExecuteNonQuery()
            End If

            If TagMasdt.Columns.Contains("IsTotal") = False Then
                CmdNew = New OleDbCommand("ALTER TABLE TagData Add " & "COLUMN IsTotal Decimal(2,0)", oldCon)
                If oldCon.State <> ConnectionState.Open Then
                    oldCon.Open()
                End If
                CmdNew.CommandType = CommandType.Text
                CmdNew.ExecuteNonQuery()
            End If

            ' The default applies only to rows inserted later, so the UPDATE sets HybridId to 0 on
            ' every row that existed before the column was added.
            If TagMasdt.Columns.Contains("HybridId") = False Then
                CmdNew = New OleDbCommand("ALTER TABLE TagData Add " & "COLUMN HybridId Decimal(2,0) default 0", oldCon)
                If oldCon.State <> ConnectionState.Open Then
                    oldCon.Open()
                End If
                CmdNew.CommandType = CommandType.Text
                CmdNew.ExecuteNonQuery()

                CmdNew.CommandText = "Update TagData Set HybridId=0"
                CmdNew.CommandType = CommandType.Text
                CmdNew.ExecuteNonQuery()
            End If
            If TagMasdt.Columns.Contains("TbRoleName") = False Then
                CmdNew = New OleDbCommand("ALTER TABLE TagData Add " & "COLUMN TbRoleName memo", oldCon)
                If oldCon.State <> ConnectionState.Open Then
                    oldCon.Open()
                End If
                CmdNew.CommandType = CommandType.Text
                CmdNew.ExecuteNonQuery()
            End If
        Catch ex As Exception
        End Try
        ' Unlike the silent blocks above, this block and several below write progress and failure
        ' messages through WriteLog.
        Try
            WriteLog("TypedData update started...")
            Dim cmdytdTagdata As OleDbDataAdapter
            cmdytdTagdata = New OleDbDataAdapter("Select top 1 * from TypedData", oldCon)

            Dim TagTPdata As DataTable = New DataTable()
            cmdytdTagdata.Fill(TagTPdata)
            If TagTPdata.Columns.Contains("TbRoleName") = False Then
                CmdNew = New OleDbCommand("ALTER TABLE TypedData Add " & "COLUMN TbRoleName memo", oldCon)
                If oldCon.State <> ConnectionState.Open Then
                    oldCon.Open()
                End If
                CmdNew.CommandType = CommandType.Text
                CmdNew.ExecuteNonQuery()
            End If
        Catch ex As Exception
            WriteLog("Exception in Updating TypedData..." & vbCrLf & ex.Message)
        End Try
        Try
            WriteLog("AutoFill update started...")
            Dim oledbAfAda As OleDbDataAdapter
            oledbAfAda = New OleDbDataAdapter("Select top 1 * from AutoFill", oldCon)

            Dim dtAF As DataTable = New DataTable()
            oledbAfAda.Fill(dtAF)
            If dtAF.Columns.Contains("AfterCol2") = False Then
                CmdNew = New OleDbCommand("ALTER TABLE AutoFill Add " & "COLUMN AfterCol2 Decimal(2,0)", oldCon)
                If oldCon.State <> ConnectionState.Open Then
                    oldCon.Open()
                End If
                CmdNew.CommandType = CommandType.Text
                CmdNew.ExecuteNonQuery()
            End If
        Catch ex As Exception
            WriteLog("Exception in Updating AutoFill..." & vbCrLf & ex.Message)
        End Try
        ' The Flag7 check is logged either way, so the log shows whether the column was added or
        ' already present.
        Try
            WriteLog("TangibleAssets update started...")
            Dim OTAdt As OleDbDataAdapter
            OTAdt = New OleDbDataAdapter("Select top 1 * from TangibleAssets", oldCon)

            Dim tabDt As DataTable = New DataTable()
            OTAdt.Fill(tabDt)
            If tabDt.Columns.Contains("Flag7") = False Then
                CmdNew = New OleDbCommand("ALTER TABLE TangibleAssets Add " & "COLUMN Flag7 memo", oldCon)
                If oldCon.State <> ConnectionState.Open Then
                    oldCon.Open()
                End If
                CmdNew.CommandType = CommandType.Text
                CmdNew.ExecuteNonQuery()
                WriteLog("TangibleAssets updated successfully...")
            Else
                WriteLog("TangibleAssets Contains Flag7 = True...")
            End If
        Catch ex As Exception
            WriteLog("Exception in Updating Tangible assets..." & vbCrLf & ex.Message)
        End Try

        ' Same Flag7 addition for InTangibleAssets, but any failure here is swallowed without a
        ' log entry.
        Try
            Dim OTAdt As OleDbDataAdapter
            OTAdt = New OleDbDataAdapter("Select top 1 * from InTangibleAssets", oldCon)

            Dim tabDt As DataTable = New DataTable()
            OTAdt.Fill(tabDt)
            If tabDt.Columns.Contains("Flag7") = False Then
                CmdNew = New OleDbCommand("ALTER TABLE InTangibleAssets Add " & "COLUMN Flag7 memo", oldCon)
                If oldCon.State <> ConnectionState.Open Then
                    oldCon.Open()
                End If
                CmdNew.CommandType = CommandType.Text
                CmdNew.ExecuteNonQuery()
            End If
        Catch ex As Exception
        End Try
        Try
            Dim OTAdtNew As OleDbDataAdapter
            OTAdtNew = New OleDbDataAdapter("Select top 1 * from NewNotesTagging", oldCon)

            Dim TagTPdata As DataTable = New DataTable()
            OTAdtNew.Fill(TagTPdata)
            If TagTPdata.Columns.Contains("TbName") = False Then
                CmdNew = New OleDbCommand("ALTER TABLE NewNotesTagging Add " & "COLUMN TbName memo", oldCon)
                If oldCon.State <> ConnectionState.Open Then
                    oldCon.Open()
                End If
                CmdNew.CommandType = CommandType.Text
                CmdNew.ExecuteNonQuery()
            End If
        Catch ex As Exception
        End Try
        ' Val turns the year text into a number, e.g. "2016" gives 2016. Text that does not start
        ' with digits gives 0, so it falls to the ParticularsNew branch.
        If Val(CYyear) >= 2015 Then
            Try
                Dim dim1 As OleDbDataAdapter
                ' The refresh runs when the count is anything but 1, either missing or duplicated.
                dim1 = New OleDbDataAdapter("Select count(Id) from DesignationMas where DesignationCode =15 and Designation='Director appointed in casual vacancy'", oldCon)
                Dim d1 As DataTable = New DataTable()
                dim1.Fill(d1)

                ' The year and file name must pass CanEmbedInDatabasePath. The whole DataSource
                ' path must also be free of '[', ']' and ';', because it is placed inside the
                ' bracketed connection spec of the SELECT INTO. For example, a path such as
                ' "D:\A;B\Co1.mdb" skips the refresh.
                If Val(Glb_Functions.NullCheckString(d1.Rows(0)(0))) <> 1 AndAlso CanEmbedInDatabasePath(CYyear, CmpName) AndAlso oldCon.DataSource.IndexOfAny(New Char() {"["c, "]"c, ";"c}) < 0 Then

                    If oldCon.State <> ConnectionState.Open Then
                        oldCon.Open()
                    End If
                    RefreshTableFromTemplate(oldCon, CmdNew, CYyear, "DesignationMas")
                End If
            Catch ex As Exception
                WriteLog("Exception in Updating DesignationMas..." & vbCrLf & ex.Message)
            End Try
        Else

            Try
                Dim mydata As OleDbDataAdapter
                ' Every row is read, but only the first column of the first row is compared with
                ' 140. An empty table makes Rows(0) throw, so the step is logged as an exception
                ' and no refresh happens.
                mydata = New OleDbDataAdapter("Select * from ParticularsNew", oldCon)
                Dim t As DataTable = New DataTable()
                mydata.Fill(t)

                If Val(Glb_Functions.NullCheckString(t.Rows(0)(0))) <> 140 AndAlso CanEmbedInDatabasePath(CYyear, CmpName) AndAlso oldCon.DataSource.IndexOfAny(New Char() {"["c, "]"c, ";"c}) < 0 Then

                    If oldCon.State <> ConnectionState.Open Then
                        oldCon.Open()
                    End If
                    RefreshTableFromTemplate(oldCon, CmdNew, CYyear, "ParticularsNew")
                End If
            Catch ex As Exception
                WriteLog("Exception in Updating ParticularsNew..." & vbCrLf & ex.Message)
            End Try
        End If
        ' Opening before Fill keeps the connection open afterwards; when Fill finds the connection
        ' closed, it opens it and closes it again itself.
        Try
            WriteLog("InTangibleAssets1 update started...")
            Dim OTAdt As OleDbDataAdapter
            OTAdt = New OleDbDataAdapter("Select top 1 * from InTangibleAssets1", oldCon)

            Dim tabDt As DataTable = New DataTable()
            If oldCon.State <> ConnectionState.Open Then
                oldCon.Open()
            End If
            OTAdt.Fill(tabDt)
            If tabDt.Columns.Contains("GAssetsRetired") = False Then
                CmdNew = New OleDbCommand("ALTER TABLE InTangibleAssets1 Add " & "COLUMN GAssetsRetired Decimal(18,2)", oldCon)
                If oldCon.State <> ConnectionState.Open Then
                    oldCon.Open()
                End If
                CmdNew.CommandType = CommandType.Text
                CmdNew.ExecuteNonQuery()
                WriteLog("InTangibleAssets1 updated successfully...")
            Else
                WriteLog("InTangibleAssets1 Contains GAssetsRetired = True...")
            End If
            If tabDt.Columns.Contains("DAssetsRetired") = False Then
                CmdNew = New OleDbCommand("ALTER TABLE InTangibleAssets1 Add " & "COLUMN DAssetsRetired Decimal(18,2)", oldCon)
                If oldCon.State <> ConnectionState.Open Then
                    oldCon.Open()
                End If
                CmdNew.CommandType = CommandType.Text
                CmdNew.ExecuteNonQuery()
                WriteLog("InTangibleAssets1 updated successfully...")
            Else
                WriteLog("InTangibleAssets1 Contains DAssetsRetired = True...")
            End If

            If tabDt.Columns.Contains("AddIntDevlopment") = False Then
                CmdNew = New OleDbCommand("ALTER TABLE InTangibleAssets1 Add " & "COLUMN AddIntDevlopment Decimal(18,2)", oldCon)
                If oldCon.State <> ConnectionState.Open Then
                    oldCon.Open()
                End If
                CmdNew.CommandType = CommandType.Text
                CmdNew.ExecuteNonQuery()
                ' Existing rows get 0 in the new column instead of Null.
                CmdNew.CommandText = "update InTangibleAssets1 set AddIntDevlopment=0"
                CmdNew.ExecuteNonQuery()
                WriteLog("InTangibleAssets1 updated successfully...")
            Else
                WriteLog("InTangibleAssets1 Contains AddIntDevlopment = True...")
            End If
        Catch ex As Exception
            WriteLog("Exception in Updating InTangibleAssets1 assets..." & vbCrLf & ex.Message)
        End Try
        ' The six Reconcilation columns share one Try. Successes and existing columns are logged,
        ' but the empty Catch means a failure leaves no log entry.
        Try
            WriteLog("Reconcilation update started...")
            Dim OTAdt As OleDbDataAdapter
            OTAdt = New OleDbDataAdapter("Select top 1 * from Reconcilation", oldCon)

            Dim tabDt As DataTable = New DataTable()
            If oldCon.State <> ConnectionState.Open Then
                oldCon.Open()
            End If
            OTAdt.Fill(tabDt)
            If tabDt.Columns.Contains("IncNumOthPlacement") = False Then
                CmdNew = New OleDbCommand("ALTER TABLE Reconcilation Add " & "COLUMN IncNumOthPlacement Double", oldCon)
                If oldCon.State <> ConnectionState.Open Then
                    oldCon.Open()
                End If
                CmdNew.CommandType = CommandType.Text
                CmdNew.ExecuteNonQuery()
                WriteLog("Reconcilation updated successfully...")
            Else
                WriteLog("Reconcilation Contains IncNumOthPlacement = True...")
            End If
            If tabDt.Columns.Contains("IncNumOthAllotment") = False Then
                CmdNew = New OleDbCommand("ALTER TABLE Reconcilation Add " & "COLUMN IncNumOthAllotment Double", oldCon)
                If oldCon.State <> ConnectionState.Open Then
                    oldCon.Open()
                End If
                CmdNew.CommandType = CommandType.Text
                CmdNew.ExecuteNonQuery()
                WriteLog("Reconcilation updated successfully...")
            Else
                WriteLog("Reconcilation Contains IncNumOthAllotment = True...")
            End If

            If tabDt.Columns.Contains("IncNumEmployee") = False Then
                CmdNew = New OleDbCommand("ALTER TABLE Reconcilation Add " & "COLUMN IncNumEmployee Double", oldCon)
                If oldCon.State <> ConnectionState.Open Then
                    oldCon.Open()
                End If
                CmdNew.CommandType = CommandType.Text
                CmdNew.ExecuteNonQuery()
                WriteLog("Reconcilation updated successfully...")
            Else
                WriteLog("Reconcilation Contains IncNumEmployee = True...")
            End If

            If tabDt.Columns.Contains("IncValOthPlacement") = False Then
                CmdNew = New OleDbCommand("ALTER TABLE Reconcilation Add " & "COLUMN IncValOthPlacement Double", oldCon)
                If oldCon.State <> ConnectionState.Open Then
                    oldCon.Open()
                End If
                CmdNew.CommandType = CommandType.Text
                CmdNew.ExecuteNonQuery()
                WriteLog("Reconcilation updated successfully...")
            Else
                WriteLog("Reconcilation Contains IncValOthPlacement = True...")
            End If
            If tabDt.Columns.Contains("IncValOthAllotment") = False Then
                CmdNew = New OleDbCommand("ALTER TABLE Reconcilation Add " & "COLUMN IncValOthAllotment Double", oldCon)
                If oldCon.State <> ConnectionState.Open Then
                    oldCon.Open()
                End If
                CmdNew.CommandType = CommandType.Text
                CmdNew.ExecuteNonQuery()
                WriteLog("Reconcilation updated successfully...")
            Else
                WriteLog("Reconcilation Contains IncValOthAllotment = True...")
            End If

            If tabDt.Columns.Contains("IncValEmployee") = False Then
                CmdNew = New OleDbCommand("ALTER TABLE Reconcilation Add " & "COLUMN IncValEmployee Double", oldCon)
                If oldCon.State <> ConnectionState.Open Then
                    oldCon.Open()
                End If
                CmdNew.CommandType = CommandType.Text
                CmdNew.ExecuteNonQuery()
                WriteLog("Reconcilation updated successfully...")
            Else
                WriteLog("Reconcilation Contains IncValEmployee = True...")
            End If

        Catch ex As Exception

        End Try
        Try
            ' CYyear is text compared with a number, so VB converts it, e.g. "2017" matches. The
            ' DELETE is harmless to repeat, because once ids 266 and 290 are gone it affects no
            ' rows.
            If CYyear = 2017 Then
                CmdNew = New OleDbCommand("Delete from DefinitionMasterNew where id in (266,290)", oldCon)
                If oldCon.State <> ConnectionState.Open Then
                    oldCon.Open()
                End If
                CmdNew.CommandType = CommandType.Text
                CmdNew.ExecuteNonQuery()
            End If

        Catch ex As Exception

        End Try

        Try

            ' ImpairmentData.dll in the startup folder acts as a one-time marker. After the
            ' rewrite succeeds it is renamed to ImpairmentData1.dll, so the rewrite does not run
            ' again. If the loop throws, the inner Catch skips the rename and the rewrite is
            ' retried on the next run.
            If System.IO.File.Exists(Application.StartupPath & "\ImpairmentData.dll") = True Then


                If oldCon.State <> ConnectionState.Open Then
                    oldCon.Open()
                End If
                CmdNew.Connection = oldCon
                Try


                    Dim cmdyTag1 As OleDbDataAdapter
                    ' Only TagData rows of this one table are rewritten, and id ordering makes the
                    ' updates run in a fixed sequence.
                    cmdyTag1 = New OleDbDataAdapter("Select id,elementname from tagdata where tbname='Disclosure of impairment loss recognised or reversed [Table]' order by id", oldCon)
                    Dim Tagdt1 As DataTable = New DataTable()
                    Dim elname As String = ""
                    cmdyTag1.Fill(Tagdt1)

                    If Tagdt1.Rows.Count > 0 Then

                        For i As Integer = 0 To Tagdt1.Rows.Count - 1
                            ' The member is moved to the front of the ^^-separated name. For
                            ' example, "A^^Reportable segments 1 [Member]^^B" becomes "A^^^^B"
                            ' after the Replace, then gets the member prefix, and the "^^^^"
                            ' collapse gives "^^Reportable segments 1 [Member]^^A^^B".
                            If Glb_Functions.NullCheckString(Tagdt1.Rows(i)(1)).ToString.Contains("^^Reportable segments 1 [Member]") = True Then
                                elname = Glb_Functions.NullCheckString(Tagdt1.Rows(i)(1)).ToString.Replace("^^Reportable segments 1 [Member]", "^^")
                                elname = "^^Reportable segments 1 [Member]^^" & elname
                                elname = elname.Replace("^^^^", "^^")
                            ElseIf Glb_Functions.NullCheckString(Tagdt1.Rows(i)(1)).ToString.Contains("^^Other impaired assets 1 [Member]") = True Then
                                elname = Glb_Functions.NullCheckString(Tagdt1.Rows(i)(1)).ToString.Replace("^^Other impaired assets 1 [Member]", "^^")
                                elname = "^^Reportable segments 1 [Member]^^" & elname
                                elname = elname.Replace("^^^^", "^^")
                            End If
                            ' elname is cleared after every row, so rows matching neither member
                            ' are left untouched.
                            If elname <> "" Then
                                ' OleDb binds '?' placeholders by position, so the parameters must
                                ' be added in the order elementname, then id; their names are
                                ' ignored.
                                CmdNew = New OleDbCommand("update tagdata set elementname =? where id=?", oldCon)
                                CmdNew.Parameters.AddWithValue("@elementname", elname.Trim)
                                CmdNew.Parameters.AddWithValue("@id", Tagdt1.Rows(i)(0))

                                If oldCon.State <> ConnectionState.Open Then
                                    oldCon.Open()
                                End If
                                CmdNew.CommandType = CommandType.Text
                                CmdNew.ExecuteNonQuery()
                            End If
                            elname = ""
                        Next
                    End If
                    Tagdt1.Clear()

                    ' File.Copy without overwrite throws when the target exists, so any older
                    ' ImpairmentData1.dll is deleted first.
                    If System.IO.File.Exists(Application.StartupPath & "\ImpairmentData.dll") = True Then
                        If System.IO.File.Exists(Application.StartupPath & "\ImpairmentData1.dll") = True Then
                            System.IO.File.Delete(Application.StartupPath & "\ImpairmentData1.dll")

                        End If
                        System.IO.File.Copy(Application.StartupPath & "\ImpairmentData.dll", Application.StartupPath & "\ImpairmentData1.dll")
                        System.IO.File.Delete(Application.StartupPath & "\ImpairmentData.dll")
                    End If

                Catch ex As Exception

                End Try
            End If
        Catch ex As Exception

        End Try
        ' The same probe-then-add pattern adds the three backup columns to CompanyMas, all sharing
        ' one Try.
        Try
            Dim cmday As OleDbDataAdapter
            cmday = New OleDbDataAdapter("Select top 1 * from CompanyMas", oldCon)

            Dim CompmasManula As DataTable = New DataTable()
            cmday.Fill(CompmasManula)

            If CompmasManula.Columns.Contains("Backup_Message") = False Then
                CmdNew = New OleDbCommand("ALTER TABLE CompanyMas Add " & "COLUMN Backup_Message Decimal(1,0)", oldCon)
                If oldCon.State <> ConnectionState.Open Then
                    oldCon.Open()
                End If
                CmdNew.CommandType = CommandType.Text
                CmdNew.ExecuteNonQuery()
            End If
            If CompmasManula.Columns.Contains("Save_Location") = False Then
                CmdNew = New OleDbCommand("ALTER TABLE CompanyMas Add " & "COLUMN Save_Location Decimal(1,0)", oldCon)
                If oldCon.State <> ConnectionState.Open Then
                    oldCon.Open()
                End If
                CmdNew.CommandType = CommandType.Text
                CmdNew.ExecuteNonQuery()
            End If

            If CompmasManula.Columns.Contains("Backup_Location") = False Then
                CmdNew = New OleDbCommand("ALTER TABLE CompanyMas Add " & "COLUMN Backup_Location memo", oldCon)
                If oldCon.State <> ConnectionState.Open Then
                    oldCon.Open()
                End If
                CmdNew.CommandType = CommandType.Text
                CmdNew.ExecuteNonQuery()
            End If

        Catch ex As Exception
        End Try


        ' The table and its single all-zero row are created together only while the table is
        ' absent, so reruns never add a second row. If the insert fails after the create, the
        ' table stays empty.
        Try
            If TableExistOrNot("AdvanceSetting", NewConstr) = False Then

                CmdNew = New OleDbCommand("Create Table AdvanceSetting([ID] AUTOINCREMENT,[AllBorder] number,[PageLayout] number,[Flag1] number,[Flag2] number,[Flag3] number, [Flag4] TEXT(255) ,[Flag5] TEXT(255))", oldCon)
                If oldCon.State <> ConnectionState.Open Then
                    oldCon.Open()
                End If
                CmdNew.CommandType = CommandType.Text
                CmdNew.ExecuteNonQuery()
                CmdNew.Dispose()


                CmdNew = New OleDbCommand("insert into AdvanceSetting(AllBorder,PageLayout,Flag1,Flag2,Flag3,Flag4,Flag5) values(0,0,0,0,0,'','')", oldCon)
                If oldCon.State <> ConnectionState.Open Then
                    oldCon.Open()
                End If
                CmdNew.CommandType = CommandType.Text
                CmdNew.ExecuteNonQuery()
                CmdNew.Dispose()
            End If

        Catch ex As Exception

        End Try

        ' The three share-capital steps each have their own Try, so one failing does not stop the
        ' others.
        Try
            AddColumnsOfShareCapital(NewConstr)
        Catch ex As Exception
        End Try

        Try
            AlterColumnsofshareCapital(NewConstr)
        Catch ex As Exception
        End Try
        Try
            AlterColumnsOfShareCapital1(NewConstr)
        Catch ex As Exception
        End Try

        Try
            Dim dtScheduleRole As OleDbDataAdapter
            dtScheduleRole = New OleDbDataAdapter("Select * from Schedules", oldCon)
            Dim dtrole As DataTable = New DataTable
            dtScheduleRole.Fill(dtrole)
            ' Exactly 33 Schedules rows means the extra prior-period row has not been added yet.
            ' The insert brings the count to 34, so a rerun skips it.
            If dtrole.Rows.Count = 33 Then
                'Schedules
                CmdNew.CommandText = "insert into Schedules(HasSchedule,IsSchedule,DataSchedule,Flag_S1) values('^^Prior period items before tax^^Statement of profit and loss [Abstract]^^Statement of profit and loss^^Main','^^Prior period items [Abstract]^^Additional information on profit and loss account [Abstract]^^Additional information on profit and loss account explanatory [Text Block]^^Notes - Additional information statement of profit and loss^^Main','^^Total prior period items after tax^^Prior period items [Abstract]^^Additional information on profit and loss account [Abstract]^^Additional information on profit and loss account explanatory [Text Block]^^Notes - Additional information statement of profit and loss^^Main','B')"
                ' CmdNew here is whichever command the earlier steps left behind, so its
                ' connection is reset explicitly before use.
                CmdNew.Connection = oldCon
                If oldCon.State = ConnectionState.Open Then
                    oldCon.Close()
                End If
                ' The connection is cycled and then closed after the insert, so oldCon is left
                ' closed. The following step reopens it if it needs to.
                oldCon.Open()
                CmdNew.ExecuteNonQuery()
                oldCon.Close()

            End If

        Catch ex As Exception
        End Try
        Try

        Catch ex As Exception

        End Try


        ' TableRefresh is only created, with no rows, and only when TableExistOrNot reports it
        ' missing.
        Try
            If TableExistOrNot("TableRefresh", NewConstr) = False Then

                CmdNew = New OleDbCommand("Create Table TableRefresh([ID] AUTOINCREMENT,[TableName] memo, [Flag1] TEXT(255) ,[Flag2] TEXT(255))", oldCon)
                If oldCon.State <> ConnectionState.Open Then
                    oldCon.Open()
                End If
                CmdNew.CommandType = CommandType.Text
                CmdNew.ExecuteNonQuery()
                CmdNew.Dispose()

            End If

        Catch ex As Exception

        End Try


    End Sub

    ''' <summary>
    ''' Returns True only when year is non-empty and made of ASCII digits, and fileName is non-empty
    ''' and contains neither '[', ']', ';' nor any character invalid in a file name. For example,
    ''' ("2017", "Co1.mdb") gives True, while ("20 17", "Co1.mdb") and ("2017", "Co;1.mdb") give
    ''' False.
    ''' </summary>
    Private Shared Function CanEmbedInDatabasePath(ByVal year As String, ByVal fileName As String) As Boolean
        If String.IsNullOrEmpty(year) OrElse String.IsNullOrEmpty(fileName) Then Return False
        For Each c As Char In year
            If c < "0"c OrElse c > "9"c Then Return False
        Next
        ' Path.GetInvalidFileNameChars includes the path separators, so fileName must be a bare
        ' name such as the CmpName taken after the last backslash.
        Return fileName.IndexOfAny(New Char() {"["c, "]"c, ";"c}) < 0 AndAlso fileName.IndexOfAny(Path.GetInvalidFileNameChars()) < 0
    End Function

End Class
