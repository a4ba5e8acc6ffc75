' Decides at splash time how this installation gets registered, and prepares files that
' registration needs. ProcessRegistrationData reads a text value from a file under the data path
' and derives a code and a key from it. It asks RecordExists whether the key already has a remote
' record, then reuses that record's id, writes a new row with an id from GetRemoteValue, or only
' stores an outcome in _installState. Every path that has an id passes the numeric code and that
' id to ApplyConfiguration and then EnsureDirectories. Register32Files works separately: it moves
' staged files within the data path, may launch one of them, and removes what is left. Each method
' swallows its own exceptions.
Imports System.Data.OleDb
Imports System.IO

Partial Public Class Frm_Splash
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Any exception inside the Try ends the method silently, so _installState keeps whatever value
    ''' it held at that moment, and callers cannot tell a failed lookup from a skipped one.
    ''' </summary>
    Private Sub ProcessRegistrationData()

        ' This connection is initialised before the Try, so an exception raised here reaches the
        ' caller instead of being swallowed. The online branches initialise the same object again
        ' before writing.
        Dim objRemoteServerRemote As New RemoteClass.RemoteServer
        objRemoteServerRemote.InitialiseConn(AppHelpers.AppSettings.Connection, AppHelpers.FilterBuilder3.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(57823), AppHelpers.AppPaths2.GetDataPath(), AppHelpers.ManifestDataHolder.GetString2(108691)), AppHelpers.AppPaths2.GetDataPath(), AppHelpers.EnumLookup.GetInt(172804))
        Try
            ' MainFilePath holds text read from a file in the data path. Every later value is cut
            ' from this one string, so a read failure ends the method through the empty Catch.
            Dim MainFilePath As String = AppHelpers.FileTextReader.ReadText(AppHelpers.FilterBuilder.BuildFilter(AppHelpers.AppPaths2.GetDataPath(), AppHelpers.ManifestDataHolder.GetString2(285638)))
            Dim StrCode As String
            Dim StrFile As String
            Dim UpdateID As Integer
            Dim Result As MsgBoxResult
            Dim StrQuery As String
            ' The length passed is the whole text's length minus a looked-up amount, so FilePath
            ' stops that many characters short of the text's end, counted from its own start
            ' offset.
            Dim FilePath As String = AppHelpers.SubstringExtractor.Slice(AppHelpers.StringConverter2.AsString(MainFilePath), AppHelpers.EnumLookup.GetInt(172808), AppHelpers.CountChecker.Count(AppHelpers.StringConverter2.AsString(MainFilePath)) - AppHelpers.EnumLookup.GetInt(172812))
            Dim StrFilePath As String = AppHelpers.SubstringExtractor.Slice(AppHelpers.StringConverter2.AsString(MainFilePath), AppHelpers.EnumLookup.GetInt(172816), AppHelpers.IndexFinder.IndexOf(MainFilePath, AppHelpers.ManifestDataHolder.GetString2(285665)))
            Dim SourcePath As String = MainFilePath
            Dim Separators As Char() = New Char(AppHelpers.EnumLookup.GetInt(172820) - 1) {}
            Separators(AppHelpers.EnumLookup.GetInt(172824)) = ChrW(AppHelpers.EnumLookup.GetInt(172828))
            ' The text is split on the single separator character set above. One element, picked
            ' by a looked-up index, is normalised into StrCode, which goes through
            ' CodeConverter.ToNumber before reaching ApplyConfiguration and EnsureDirectories.
            StrCode = AppHelpers.TextConverter.Normalize(AppHelpers.StringSplitter2.Split(SourcePath, Separators)(AppHelpers.EnumLookup.GetInt(172832)))
            ' StrFile is the part of FilePath after the last occurrence of the same marker string
            ' that StrFilePath searches for, shifted by a looked-up offset. It is the key used in
            ' every query below.
            StrFile = AppHelpers.StringSlicer.Substring(FilePath, AppHelpers.CharIndexFinder.LastIndexOf(FilePath, AppHelpers.ManifestDataHolder.GetString2(285665)) + AppHelpers.EnumLookup.GetInt(172836))
            ' The field is set before any remote check, so it holds the derived key even if the
            ' lookup that follows fails.
            _registrationKey = StrFile

            ' VB's And does not short-circuit, so RecordExists queries the server even when the
            ' version test alone would decide the branch. The prompt appears only when a record
            ' exists and comparing the application's Version text with the key does not return the
            ' looked-up value.
            If RecordExists(StrFile) And AppHelpers.StringComparer.CompareString(AppHelpers.StringConverter2.AsString(AppHelpers.AppSettings.Version), AppHelpers.StringConverter2.AsString(StrFile), AppHelpers.EnumLookup.GetInt(172840) <> 0) <> AppHelpers.EnumLookup.GetInt(172844) Then
                ' The message joins the key with fixed text. Both the button style and the Case
                ' values below come from lookups, so they must stay in step; any result matching
                ' neither Case value falls to Case Else.
                Result = AppHelpers.MessageBoxHelper.Show(AppHelpers.FilterBuilder.BuildFilter(_registrationKey, AppHelpers.ManifestDataHolder.GetString2(285668)), CType(AppHelpers.EnumLookup.GetInt(172848), MsgBoxStyle), AppHelpers.ManifestDataHolder.GetString2(280266))
                Select Case Result
                    Case AppHelpers.EnumLookup.GetInt(172852)
                        Dim ds As DataTable = AppHelpers.DataTableFactory.CreateTable()
                        ' Single quotes in the key are doubled, so it stays one SQL string literal
                        ' inside the filter built around it.
                        objRemoteServerRemote.GetDataTable(AppHelpers.AppSettings.Connection, AppHelpers.FilterBuilder3.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(285755), Replace(StrFile, "'", "''"), AppHelpers.ManifestDataHolder.GetString2(12688)), AppHelpers.AppSettings.ConnectionStatus, ds, AppHelpers.ManifestDataHolder.GetString2(5448))
                        ' Reads one cell, at a looked-up row and column, from the rows matching
                        ' the key. If that row is absent or the conversion fails, the resulting
                        ' exception skips configuration entirely.
                        UpdateID = CInt(AppHelpers.IntegerConverter.ToValue(AppHelpers.NumberConverter.Format(AppHelpers.KeyConverter.ToKey(AppHelpers.ColumnReader.GetValue(AppHelpers.DataRowAccessor.GetRow(AppHelpers.RowCollectionProvider.GetRows(ds), AppHelpers.EnumLookup.GetInt(172856)), AppHelpers.EnumLookup.GetInt(172860))))))
                        ' On this path the id comes from the existing record rather than from
                        ' GetRemoteValue, and nothing is written to the server.
                        Dim bConfigured As Boolean = ApplyConfiguration(AppHelpers.CodeConverter.ToNumber(StrCode), UpdateID)
                        Dim bDirectories As Boolean = EnsureDirectories(AppHelpers.CodeConverter.ToNumber(StrCode), UpdateID)
                        _installState = AppHelpers.EnumLookup.GetInt(172864)
                    Case AppHelpers.EnumLookup.GetInt(172868)
                        ' Offline, nothing is written and _installState records a separate value.
                        ' Online, a fresh id is fetched and a row is written before configuring.
                        If AppHelpers.SessionState.IsOnline() Then
                            UpdateID = GetRemoteValue()
                            ' Same arguments as the first initialisation except the last lookup,
                            ' run again right before the write.
                            objRemoteServerRemote.InitialiseConn(AppHelpers.AppSettings.Connection, AppHelpers.FilterBuilder3.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(57823), AppHelpers.AppPaths2.GetDataPath(), AppHelpers.ManifestDataHolder.GetString2(108691)), AppHelpers.AppPaths2.GetDataPath(), AppHelpers.EnumLookup.GetInt(172872))
                            ' Seven parts are assigned: fixed texts interleaved with UpdateID
                            ' twice and the escaped key once. They are joined in array order, so
                            ' the looked-up indexes decide where each piece lands.
                            Dim QueryParts As String() = New String(AppHelpers.EnumLookup.GetInt(172876) - 1) {}
                            QueryParts(AppHelpers.EnumLookup.GetInt(172880)) = AppHelpers.ManifestDataHolder.GetString2(285868)
                            QueryParts(AppHelpers.EnumLookup.GetInt(172884)) = AppHelpers.IndexFormatter.ToText(UpdateID)
                            QueryParts(AppHelpers.EnumLookup.GetInt(172888)) = AppHelpers.ManifestDataHolder.GetString2(286000)
                            QueryParts(AppHelpers.EnumLookup.GetInt(172892)) = Replace(StrFile, "'", "''")
                            QueryParts(AppHelpers.EnumLookup.GetInt(172896)) = AppHelpers.ManifestDataHolder.GetString2(147960)
                            QueryParts(AppHelpers.EnumLookup.GetInt(172900)) = AppHelpers.IndexFormatter.ToText(UpdateID)
                            QueryParts(AppHelpers.EnumLookup.GetInt(172904)) = AppHelpers.ManifestDataHolder.GetString2(286005)
                            StrQuery = AppHelpers.ArrayJoiner.JoinValues(QueryParts)
                            ' The status dialog appears when the combined check on
                            ' ExecuteNonQueryNew's return value and the empty-status test is
                            ' false. Execution then continues to configuration whether or not the
                            ' write succeeded.
                            If Not AppHelpers.BoolConverter2.ToBoolean(AppHelpers.BoolConverter.Combine(AppHelpers.OperatorEqualityComparer.Compare(objRemoteServerRemote.ExecuteNonQueryNew(AppHelpers.AppSettings.Connection, StrQuery, AppHelpers.AppSettings.ConnectionStatus, Nothing), AppHelpers.EnumLookup.GetInt(172908), AppHelpers.EnumLookup.GetInt(172912) <> 0), AppHelpers.StringComparer.CompareString(AppHelpers.StringConverter2.AsString(AppHelpers.AppSettings.ConnectionStatus), "", AppHelpers.EnumLookup.GetInt(172916) <> 0) = AppHelpers.EnumLookup.GetInt(172920))) Then
                                Dim MsgResult As DialogResult = AppHelpers.MessageDisplayer.Show(AppHelpers.AppSettings.ConnectionStatus)
                            End If
                            ' Configuration uses the newly fetched id, so the row written above
                            ' and the configured state share that id.
                            Dim bConfigured As Boolean = ApplyConfiguration(AppHelpers.CodeConverter.ToNumber(StrCode), UpdateID)
                            Dim bDirectories As Boolean = EnsureDirectories(AppHelpers.CodeConverter.ToNumber(StrCode), UpdateID)
                            _installState = AppHelpers.EnumLookup.GetInt(172924)
                        Else
                            _installState = AppHelpers.EnumLookup.GetInt(172928)
                        End If
                    ' Any other button result skips both the write and configuration, and only
                    ' stores a looked-up state.
                    Case Else
                        _installState = AppHelpers.EnumLookup.GetInt(172932)
                End Select
            Else
                ' Reached when no record exists for the key, or when the version comparison
                ' returns the looked-up value.
                If AppHelpers.SessionState.IsOnline() Then
                    UpdateID = GetRemoteValue()
                    objRemoteServerRemote.InitialiseConn(AppHelpers.AppSettings.Connection, AppHelpers.FilterBuilder3.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(57823), AppHelpers.AppPaths2.GetDataPath(), AppHelpers.ManifestDataHolder.GetString2(108691)), AppHelpers.AppPaths2.GetDataPath(), AppHelpers.EnumLookup.GetInt(172936))
                    ' Five parts this time, assigned as fixed text, UpdateID, fixed text, escaped
                    ' key and closing text. Unlike the prompted branch, UpdateID appears once and
                    ' the key first passes through SessionState.ToStr.
                    Dim QueryParts As String() = New String(AppHelpers.EnumLookup.GetInt(172940) - 1) {}
                    QueryParts(AppHelpers.EnumLookup.GetInt(172944)) = AppHelpers.ManifestDataHolder.GetString2(285868)
                    QueryParts(AppHelpers.EnumLookup.GetInt(172948)) = AppHelpers.IndexFormatter.ToText(UpdateID)
                    QueryParts(AppHelpers.EnumLookup.GetInt(172952)) = AppHelpers.ManifestDataHolder.GetString2(286000)
                    QueryParts(AppHelpers.EnumLookup.GetInt(172956)) = Replace(AppHelpers.SessionState.ToStr(StrFile), "'", "''")
                    QueryParts(AppHelpers.EnumLookup.GetInt(172960)) = AppHelpers.ManifestDataHolder.GetString2(286016)
                    StrQuery = AppHelpers.ArrayJoiner.JoinValues(QueryParts)
                    ' Same success test as the prompted branch; a failure shows the status text
                    ' but does not stop configuration.
                    If Not AppHelpers.BoolConverter2.ToBoolean(AppHelpers.BoolConverter.Combine(AppHelpers.OperatorEqualityComparer.Compare(objRemoteServerRemote.ExecuteNonQueryNew(AppHelpers.AppSettings.Connection, StrQuery, AppHelpers.AppSettings.ConnectionStatus, Nothing), AppHelpers.EnumLookup.GetInt(172964), AppHelpers.EnumLookup.GetInt(172968) <> 0), AppHelpers.StringComparer.CompareString(AppHelpers.StringConverter2.AsString(AppHelpers.AppSettings.ConnectionStatus), "", AppHelpers.EnumLookup.GetInt(172972) <> 0) = AppHelpers.EnumLookup.GetInt(172976))) Then
                        Dim MsgResult As DialogResult = AppHelpers.MessageDisplayer.Show(AppHelpers.AppSettings.ConnectionStatus)
                    End If
                    ' After configuring on this path _installState is not assigned, so it keeps
                    ' its earlier value.
                    Dim bConfigured As Boolean = ApplyConfiguration(AppHelpers.CodeConverter.ToNumber(StrCode), UpdateID)
                    Dim bDirectories As Boolean = EnsureDirectories(AppHelpers.CodeConverter.ToNumber(StrCode), UpdateID)
                Else
                    _installState = AppHelpers.EnumLookup.GetInt(172980)
                End If
            End If

        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Four Try blocks run in sequence, each swallowing its own exception, so a failure in one step
    ''' does not stop the later ones.
    ''' </summary>
    Public Sub Register32Files()

        Try

            ' Checks for a subfolder of the data path. When it is missing, the directory is
            ' requested from DirectoryLocator and the returned DirectoryInfo is discarded.
            If AppHelpers.PathExistenceChecker.DirectoryExists(AppHelpers.FilterBuilder.BuildFilter(AppHelpers.AppPaths2.GetDataPath(), AppHelpers.ManifestDataHolder.GetString2(286025))) = False Then
                Dim sDirID As DirectoryInfo = AppHelpers.DirectoryLocator.GetDirectory(AppHelpers.FilterBuilder.BuildFilter(AppHelpers.AppPaths2.GetDataPath(), AppHelpers.ManifestDataHolder.GetString2(286025)))
            End If

        Catch ex As Exception
        End Try

        ' This block and the next two share one pattern: if a staged file exists in the data path,
        ' it is copied to a second name there, with the overwrite flag taken from a lookup, and
        ' then deleted. If the copy throws, the delete is skipped and the original stays.
        Try

            If AppHelpers.FileChecker.Exists(AppHelpers.FilterBuilder.BuildFilter(AppHelpers.AppPaths2.GetDataPath(), AppHelpers.ManifestDataHolder.GetString2(286048))) Then
                AppHelpers.FileCopier.CopyFile(AppHelpers.FilterBuilder.BuildFilter(AppHelpers.AppPaths2.GetDataPath(), AppHelpers.ManifestDataHolder.GetString2(286048)), AppHelpers.FilterBuilder.BuildFilter(AppHelpers.AppPaths2.GetDataPath(), AppHelpers.ManifestDataHolder.GetString2(286077)), AppHelpers.EnumLookup.GetInt(172984) <> 0)
                AppHelpers.FileDeleter.Delete(AppHelpers.FilterBuilder.BuildFilter(AppHelpers.AppPaths2.GetDataPath(), AppHelpers.ManifestDataHolder.GetString2(286048)))
            End If

        Catch ex As Exception
        End Try
        Try

            If AppHelpers.FileChecker.Exists(AppHelpers.FilterBuilder.BuildFilter(AppHelpers.AppPaths2.GetDataPath(), AppHelpers.ManifestDataHolder.GetString2(286128))) Then
                AppHelpers.FileCopier.CopyFile(AppHelpers.FilterBuilder.BuildFilter(AppHelpers.AppPaths2.GetDataPath(), AppHelpers.ManifestDataHolder.GetString2(286128)), AppHelpers.FilterBuilder.BuildFilter(AppHelpers.AppPaths2.GetDataPath(), AppHelpers.ManifestDataHolder.GetString2(286157)), AppHelpers.EnumLookup.GetInt(172988) <> 0)
                AppHelpers.FileDeleter.Delete(AppHelpers.FilterBuilder.BuildFilter(AppHelpers.AppPaths2.GetDataPath(), AppHelpers.ManifestDataHolder.GetString2(286128)))
            End If
        Catch ex As Exception
        End Try
        Try

            If AppHelpers.FileChecker.Exists(AppHelpers.FilterBuilder.BuildFilter(AppHelpers.AppPaths2.GetDataPath(), AppHelpers.ManifestDataHolder.GetString2(286208))) Then
                AppHelpers.FileCopier.CopyFile(AppHelpers.FilterBuilder.BuildFilter(AppHelpers.AppPaths2.GetDataPath(), AppHelpers.ManifestDataHolder.GetString2(286208)), AppHelpers.FilterBuilder.BuildFilter(AppHelpers.AppPaths2.GetDataPath(), AppHelpers.ManifestDataHolder.GetString2(286237)), AppHelpers.EnumLookup.GetInt(172992) <> 0)
                AppHelpers.FileDeleter.Delete(AppHelpers.FilterBuilder.BuildFilter(AppHelpers.AppPaths2.GetDataPath(), AppHelpers.ManifestDataHolder.GetString2(286208)))
            End If

        Catch ex As Exception
        End Try
        ' Only the copy made by the first move block triggers a launch. That copy is deleted
        ' afterwards whether or not anything was started.
        Try

            If AppHelpers.FileChecker.Exists(AppHelpers.FilterBuilder.BuildFilter(AppHelpers.AppPaths2.GetDataPath(), AppHelpers.ManifestDataHolder.GetString2(286077))) Then
                ' The launch is skipped when a file with the first block's original staged name
                ' already exists in a special folder chosen by lookup.
                If Not AppHelpers.FileChecker.Exists(AppHelpers.FilterBuilder.BuildFilter(AppHelpers.SpecialFolderResolver.GetFolderPath(CType(AppHelpers.EnumLookup.GetInt(172996), Environment.SpecialFolder)), AppHelpers.ManifestDataHolder.GetString2(286048))) Then
                    ' A 64-bit OS starts the copy from the third move block, and any other OS
                    ' starts the one from the second. Each copy is started only if it exists, and
                    ' the thread then sleeps a looked-up interval instead of waiting for the
                    ' process to exit.
                    If WebControlCS.clsOSVersion.Is64BitOS() Then
                        If AppHelpers.FileChecker.Exists(AppHelpers.FilterBuilder.BuildFilter(AppHelpers.AppPaths2.GetDataPath(), AppHelpers.ManifestDataHolder.GetString2(286237))) Then
                            Dim TourStarter As Process = AppHelpers.ProcessStarter.Start(AppHelpers.FilterBuilder.BuildFilter(AppHelpers.AppPaths2.GetDataPath(), AppHelpers.ManifestDataHolder.GetString2(286237)))
                            AppHelpers.ThreadSleepHelper.Wait(AppHelpers.EnumLookup.GetInt(173000))
                        End If
                    Else
                        If AppHelpers.FileChecker.Exists(AppHelpers.FilterBuilder.BuildFilter(AppHelpers.AppPaths2.GetDataPath(), AppHelpers.ManifestDataHolder.GetString2(286157))) Then
                            Dim TourStarter As Process = AppHelpers.ProcessStarter.Start(AppHelpers.FilterBuilder.BuildFilter(AppHelpers.AppPaths2.GetDataPath(), AppHelpers.ManifestDataHolder.GetString2(286157)))
                            AppHelpers.ThreadSleepHelper.Wait(AppHelpers.EnumLookup.GetInt(173004))
                        End If
                    End If


                End If
                AppHelpers.FileDeleter.Delete(AppHelpers.FilterBuilder.BuildFilter(AppHelpers.AppPaths2.GetDataPath(), AppHelpers.ManifestDataHolder.GetString2(286077)))
            End If
            ' Both launch candidates are removed if present, even when no launch happened. These
            ' deletes share the Try with the launch, so an exception while starting a process
            ' leaves both copies in place.
            If AppHelpers.FileChecker.Exists(AppHelpers.FilterBuilder.BuildFilter(AppHelpers.AppPaths2.GetDataPath(), AppHelpers.ManifestDataHolder.GetString2(286157))) Then
                AppHelpers.FileDeleter.Delete(AppHelpers.FilterBuilder.BuildFilter(AppHelpers.AppPaths2.GetDataPath(), AppHelpers.ManifestDataHolder.GetString2(286157)))
            End If
            If AppHelpers.FileChecker.Exists(AppHelpers.FilterBuilder.BuildFilter(AppHelpers.AppPaths2.GetDataPath(), AppHelpers.ManifestDataHolder.GetString2(286237))) Then
                AppHelpers.FileDeleter.Delete(AppHelpers.FilterBuilder.BuildFilter(AppHelpers.AppPaths2.GetDataPath(), AppHelpers.ManifestDataHolder.GetString2(286237)))
            End If

        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Returns one looked-up Boolean when the scalar result exceeds a looked-up threshold, and the
    ''' other otherwise. On any exception the Catch falls through to End Function, so the function
    ''' returns False, VB's default for Boolean.
    ''' </summary>
    Private Function RecordExists(ByVal StrFile As String) As Boolean

        Try
            Dim objRemoteServerRemote As New RemoteClass.RemoteServer
            objRemoteServerRemote.InitialiseConn(AppHelpers.AppSettings.Connection, AppHelpers.FilterBuilder3.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(57823), AppHelpers.AppPaths2.GetDataPath(), AppHelpers.ManifestDataHolder.GetString2(108691)), AppHelpers.AppPaths2.GetDataPath(), AppHelpers.EnumLookup.GetInt(173008))
            ' The command object only carries the query text, which is read back and handed to
            ' executeScalarNew. Storing it in _dbCommand replaces any earlier instance held by the
            ' form.
            _dbCommand = AppHelpers.CommandFactory.Create()
            AppHelpers.CommandTextSetter.SetText(_dbCommand, AppHelpers.FilterBuilder3.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(286288), Replace(AppHelpers.SessionState.ToStr(StrFile), "'", "''"), AppHelpers.ManifestDataHolder.GetString2(286381)))
            ' The scalar is unwrapped, cleaned, formatted and converted to Integer before the
            ' comparison. A value that none of these steps can handle throws and yields False
            ' through the Catch.
            If CInt(AppHelpers.IntegerConverter.ToValue(AppHelpers.NumberConverter.Format(AppHelpers.SessionState.Clean(AppHelpers.ValueUnwrapper.GetObject(objRemoteServerRemote.executeScalarNew(AppHelpers.AppSettings.Connection, AppHelpers.CommandTextReader.GetText(_dbCommand), AppHelpers.AppSettings.ConnectionStatus, Nothing)))))) > AppHelpers.EnumLookup.GetInt(173012) Then
                Return AppHelpers.EnumLookup.GetInt(173016) <> 0
            End If
            Return AppHelpers.EnumLookup.GetInt(173020) <> 0

        Catch ex As Exception
        End Try

    End Function

End Class
