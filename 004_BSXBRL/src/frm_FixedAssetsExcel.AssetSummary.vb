' Two form helpers that work on tables cached in FixedAssetData, picking rows by a set id and the
' shared StartRow. LoadFixedAssetIds gathers the numeric column of rows split by whether a
' normalized text column contains a marker. UpdateAssetSummary first resolves a row reference and
' a mode through LookupRowValue. For each matching row it then runs two statements on
' AppSettings.Connection and rebuilds TemplateData after every row it handles. Both helpers
' swallow exceptions.
Imports System.Data.OleDb
Imports RemoteClass
Imports App
Partial Public Class frm_FixedAssetsExcel
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' JPX selects both the source table and the test. When it equals the marker, rows whose
    ''' normalized column contains the marker are kept; otherwise rows of a different table that
    ''' lack it are kept. An omitted JPX is compared like any other value.
    ''' </summary>
    Private Function LoadFixedAssetIds(ByVal setId As String, Optional ByVal JPX As String = "") As ArrayList
        Dim arrayGho As ArrayList
        Try
            arrayGho = New ArrayList
            If JPX = ManifestDataHolder.GetString2(46543) Then
                Dim dataRegion As DataTable = FixedAssetData.Tables(EnumLookup.GetInt(287596))
                ' setId and StartRow are joined straight into the filter expression text, so their
                ' characters become part of the expression syntax.
                Dim RegionRows() As DataRow = dataRegion.Select(ManifestDataHolder.GetString2(45226) & setId & ManifestDataHolder.GetString2(46588) & StartRow.ToString() & ManifestDataHolder.GetString2(46627))
                For Each rowreg As DataRow In RegionRows
                    If TextNormalizer.Normalize(rowreg(ManifestDataHolder.GetString2(45964)).ToString()).Contains(ManifestDataHolder.GetString2(46543)) Then
                        ' CDbl throws on a non-numeric or DBNull cell, and the catch below then
                        ' discards every value already gathered.
                        arrayGho.Add(CDbl(rowreg(ManifestDataHolder.GetString2(26016))))
                    End If
                Next
            Else
                Dim dataRegion As DataTable = FixedAssetData.Tables(EnumLookup.GetInt(287632))
                Dim RegionRows() As DataRow = dataRegion.Select(ManifestDataHolder.GetString2(45226) & setId & ManifestDataHolder.GetString2(46588) & StartRow.ToString() & ManifestDataHolder.GetString2(46627))
                For Each rowreg As DataRow In RegionRows
                    If Not TextNormalizer.Normalize(rowreg(ManifestDataHolder.GetString2(45964)).ToString()).Contains(ManifestDataHolder.GetString2(46543)) Then
                        arrayGho.Add(CDbl(rowreg(ManifestDataHolder.GetString2(26016))))
                    End If
                Next
            End If

        Catch ex As Exception
            ' Any failure returns an empty list, so callers cannot tell an error from a set with
            ' no matching rows.
            arrayGho = New ArrayList
        End Try
        Return arrayGho
    End Function

    ''' <summary>
    ''' Every exception is swallowed, so a failure partway through the loop leaves earlier rows
    ''' already written. cmd is only used in the second mode and must already carry a usable
    ''' connection.
    ''' </summary>
    Private Sub UpdateAssetSummary(ByVal value As Double, ByVal elementName As String, ByVal setId As String, ByRef cmd As OleDbCommand, ByVal regionRef As String)
        Dim sql As String = ""
        Dim sql1 As String = ""
        Try
            BackupServer.InitialiseConn(AppSettings.Connection, AppSettings.ConnectionString & AppSettings.CompanyId & ManifestDataHolder.GetString2(45517), AppPaths2.GetPath(), EnumLookup.GetInt(287668))
            Dim ghostXML As String = ""
            ' After this call ghostXML is tested, and an empty value skips all work. sql then acts
            ' as a mode marker rather than a statement.
            Me.LookupRowValue(elementName, setId, regionRef, ghostXML, sql)
            If String.IsNullOrEmpty(ghostXML) = False Then
                Dim RegionRows() As DataRow = FixedAssetData.Tables(EnumLookup.GetInt(287676)).Select(ManifestDataHolder.GetString2(45226) & ghostXML & ManifestDataHolder.GetString2(45892) & StartRow)
                For Each rowreg As DataRow In RegionRows
                    ' Only this marker, the second marker, or an empty mode does anything. The two
                    ' modes touch opposite rows, those whose column contains the marker and those
                    ' that lack it.
                    If sql = ManifestDataHolder.GetString2(45917) Then
                        If rowreg(ManifestDataHolder.GetString2(45964)).ToString().Contains(ManifestDataHolder.GetString2(45917)) Then
                            sql1 = ManifestDataHolder.GetString2(46176) & CDbl(rowreg(ManifestDataHolder.GetString2(26016)))
                            ' A statement counts as successful only when its result equals the
                            ' constant and ConnectionStatus is empty. Otherwise the status text is
                            ' shown and processing still goes on to the next statement.
                            If Not CBool(BackupServer.ExecuteNonQueryNew(AppSettings.Connection, sql1, AppSettings.ConnectionStatus, Nothing) = EnumLookup.GetInt(287688) And AppSettings.ConnectionStatus = "") Then
                                Dim msg As DialogResult = MessageBox.Show(AppSettings.ConnectionStatus)
                            End If

                            ' The connection is initialised again before the second statement of
                            ' each row.
                            BackupServer.InitialiseConn(AppSettings.Connection, AppSettings.ConnectionString & AppSettings.CompanyId & ManifestDataHolder.GetString2(45517), AppPaths2.GetPath(), EnumLookup.GetInt(287704))
                            ' value is turned into text using the current culture's number format
                            ' when it is joined into the statement.
                            sql1 = ManifestDataHolder.GetString2(46273) & CDbl(rowreg(ManifestDataHolder.GetString2(26016))) & ManifestDataHolder.GetString2(43338) & value & ManifestDataHolder.GetString2(46171)
                            If Not CBool(BackupServer.ExecuteNonQueryNew(AppSettings.Connection, sql1, AppSettings.ConnectionStatus, Nothing) = EnumLookup.GetInt(287732) And AppSettings.ConnectionStatus = "") Then
                                Dim msg As DialogResult = MessageBox.Show(AppSettings.ConnectionStatus)
                            End If

                            ' TemplateData is replaced after each handled row, so it reflects the
                            ' latest write.
                            TemplateData = New DataSet
                            sql1 = ManifestDataHolder.GetString2(45062)
                            BackupServer.GetDataSet(AppSettings.Connection, sql1, AppSettings.ConnectionStatus, TemplateData, ManifestDataHolder.GetString2(45131))
                        End If
                    ElseIf sql = ManifestDataHolder.GetString2(46394) Or sql = "" Then
                        If Not rowreg(ManifestDataHolder.GetString2(45964)).ToString().Contains(ManifestDataHolder.GetString2(45917)) Then
                            sql1 = ManifestDataHolder.GetString2(46176) & CDbl(rowreg(ManifestDataHolder.GetString2(26016)))
                            If Not CBool(BackupServer.ExecuteNonQueryNew(AppSettings.Connection, sql1, AppSettings.ConnectionStatus, Nothing) = EnumLookup.GetInt(287764) And AppSettings.ConnectionStatus = "") Then
                                Dim msg As DialogResult = MessageBox.Show(AppSettings.ConnectionStatus)
                            End If

                            BackupServer.InitialiseConn(AppSettings.Connection, AppSettings.ConnectionString & AppSettings.CompanyId & ManifestDataHolder.GetString2(45517), AppPaths2.GetPath(), EnumLookup.GetInt(287780))
                            sql1 = ManifestDataHolder.GetString2(46273) & CDbl(rowreg(ManifestDataHolder.GetString2(26016))) & ManifestDataHolder.GetString2(43338) & value & ManifestDataHolder.GetString2(46171)
                            If Not CBool(BackupServer.ExecuteNonQueryNew(AppSettings.Connection, sql1, AppSettings.ConnectionStatus, Nothing) = EnumLookup.GetInt(287808) And AppSettings.ConnectionStatus = "") Then
                                Dim msg As DialogResult = MessageBox.Show(AppSettings.ConnectionStatus)
                            End If

                            TemplateData = New DataSet
                            ' This mode reloads through the caller's command, and Fill without a
                            ' table name loads the result into the adapter's default table name.
                            ' The returned row count goes unused.
                            cmd.CommandText = ManifestDataHolder.GetString2(45062)
                            cmd.CommandTimeout = EnumLookup.GetInt(287824)
                            cmd.CommandType = CommandType.Text
                            Dim rowsAffectedJRA As Integer = New OleDbDataAdapter(cmd).Fill(TemplateData)
                        End If
                    End If
                Next
            End If
        Catch ex As Exception
        End Try
    End Sub
End Class
