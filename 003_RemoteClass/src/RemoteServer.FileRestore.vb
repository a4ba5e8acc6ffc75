Imports System.Data
Imports System.Data.OleDb
Imports System.IO
Imports Microsoft.VisualBasic
Imports System.Windows.Forms
Imports Ionic.Zip
Imports WebControlCS.Compressor

Partial Public Class RemoteServer
    Inherits MarshalByRefObject

    '#####################################################################################

    Private Sub WriteTextFileButton_AllComp(ByVal ttPath As String, ByVal arylst As ArrayList, ByVal Ht_View As Hashtable)
        ' Appends one "ID^CompanyID^CompanyName^" line to Org.txt under ttPath for each company
        ' key in Ht_View, but only if that company's CompanyID is also listed in arylst. For
        ' example, a row with ID 7, CompanyID 3 and name Alpha gives "7^3^Alpha^".
        ' ReadTextFile_ForBulkRestore parses this format back into a table.
        Dim sql As String
        Dim DsWord As New DataSet
        Dim DsChk As DataSet
        Dim compId As Integer
        Dim fs As StreamWriter
        Dim sDisplay As String
        Dim Cn As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;user id=admin;Jet OLEDB:Database Password=YOUR_DB_PASSWORD;Data Source=" + Application.StartupPath + "\Database\WCORG.mdb")

        Try
            If Cn.State = ConnectionState.Closed Then Cn.Open()

            For Each strKey As String In Ht_View.Keys

                ' Each key is converted to Integer implicitly. A key that is not numeric throws
                ' here, and the Catch rethrows it, so the whole export stops.
                compId = strKey.ToString.Trim

                ' Because compId is an Integer, the query text for the filter contains only the
                ' digits of the number.
                sql = "Select * from Organisation where CompanyID=" & compId & ""
                sql = sql & ""


                Dim cmd As New OleDbCommand()
                cmd.CommandText = sql
                cmd.CommandTimeout = 120
                cmd.Connection = Cn
                cmd.CommandType = CommandType.Text
                Dim da As OleDbDataAdapter = New OleDbDataAdapter(cmd)
                DsChk = New DataSet
                da.Fill(DsChk)
                ' Only the first matching row is used. If no row matches, the key is skipped
                ' without touching the file.
                If DsChk.Tables(0).Rows.Count > 0 Then
                    ' The file is opened in append mode, so successive keys and successive calls
                    ' add to one Org.txt. It is created, possibly empty, even when the arylst test
                    ' below writes nothing.
                    fs = New StreamWriter(ttPath + "\Org.txt", True)
                    sDisplay = (DsChk.Tables(0).Rows(0)("ID") & "^" & DsChk.Tables(0).Rows(0)("CompanyID") & "^" & DsChk.Tables(0).Rows(0)("CompanyName") & "^")

                    ' An empty arylst means no line is written for any key. The comparison is
                    ' against the trimmed CompanyID text, so list entries must match that text
                    ' exactly.
                    If arylst.Count > 0 Then
                        If arylst.Contains(DsChk.Tables(0).Rows(0)("CompanyID").ToString.Trim) = True Then
                            fs.Write((sDisplay + ControlChars.CrLf))
                        End If
                    End If
                    fs.Close()
                    fs.Dispose()
                End If
            Next
            ' The log entry is written once after the loop, whether or not any line was written.
            WriteLog("Auto Backup...Multiuser Write")
        Catch e As Exception
            Throw
        Finally
            ' The connection is closed in Finally, so it is released even when a query or a file
            ' write fails.
            Cn.Close()

        End Try

    End Sub

    ''' <summary>
    ''' Single-company form of the export above: appends the line for compId to Org.txt with no list
    ''' filter. ReadTextFile later reads this file back for a one-company restore.
    ''' </summary>
    Private Sub WriteTextFileButton(ByVal ttPath As String, ByVal compId As String)
        Dim sql As String
        Dim DsWord As New DataSet
        Dim DsChk As DataSet
        Dim fs As StreamWriter
        Dim Cn As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;user id=admin;Jet OLEDB:Database Password=YOUR_DB_PASSWORD;Data Source=" + Application.StartupPath + "\Database\WCORG.mdb")

        Try
            Cn.Open()
            Dim iCompId As Integer
            ' CInt throws on text that is not numeric. The Catch rethrows that error, and Finally
            ' still closes the connection.
            iCompId = CInt(compId)
            sql = "Select * from Organisation where CompanyID=" & iCompId & ""
            sql = sql & ""


            Dim cmd As New OleDbCommand()
            cmd.CommandText = sql
            cmd.CommandTimeout = 120
            cmd.Connection = Cn
            cmd.CommandType = CommandType.Text
            Dim da As OleDbDataAdapter = New OleDbDataAdapter(cmd)
            DsChk = New DataSet
            da.Fill(DsChk)
            If DsChk.Tables(0).Rows.Count > 0 Then
                fs = New StreamWriter(ttPath + "\Org.txt", True)
                ' The trailing "^" is part of the format. Both readers remove the last character
                ' before taking the name after the last "^".
                Dim txt As String = (DsChk.Tables(0).Rows(0)("ID") & "^" & DsChk.Tables(0).Rows(0)("CompanyID") & "^" & DsChk.Tables(0).Rows(0)("CompanyName") & "^")
                fs.Write((txt + ControlChars.CrLf))
                fs.Close()
                fs.Dispose()

            End If

            WriteLog("Auto Backup...Multiuser Write")
        Catch e As Exception
            Throw
        Finally
            Cn.Close()

        End Try

    End Sub

    '#####################################################################################
#Region "Writing/ Copying/ Checking file"

    ''' <summary>
    ''' Maps paths given for the client's install folder onto this process's StartupPath, then
    ''' copies the file. Failures are reported through errMsg and a False result instead of an
    ''' exception.
    ''' </summary>
    Public Function CopyFile(ByVal SourceAppPath As String, ByVal DestAppPath As String, _
                             ByVal SourceFile As String, ByVal DestFile As String, ByRef errMsg As String, Optional ByVal OverWrite As Boolean = True) As Boolean
        errMsg = ""
        Try

            ' Replace is case-sensitive here and replaces every occurrence. For example,
            ' SourceAppPath "C:\App" with SourceFile "C:\App\Data\x.mdb" becomes StartupPath +
            ' "\Data\x.mdb".
            Dim sourcePath As String = SourceFile.Replace(SourceAppPath, Application.StartupPath)
            Dim destPath As String = DestFile.Replace(DestAppPath, Application.StartupPath)
            ' Both mapped paths must resolve inside StartupPath. Otherwise the copy is refused
            ' with an UnauthorizedAccessException that names the path the caller supplied.
            If Not IsUnderStartupPath(sourcePath) Then
                Throw New UnauthorizedAccessException("Access to the path '" & SourceFile & "' is denied.")
            End If
            If Not IsUnderStartupPath(destPath) Then
                Throw New UnauthorizedAccessException("Access to the path '" & DestFile & "' is denied.")
            End If
            File.Copy(sourcePath, destPath, OverWrite)
            Return True
        Catch ex As Exception
            errMsg = ex.Message
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Decides whether another company may be added by counting every row in Organisation, with no
    ''' Del_Flag filter. In demo mode it allows only an empty table. With a limit of 5 it allows up
    ''' to 4 existing rows, so 5 rows returns False. Otherwise it always allows.
    ''' </summary>
    Public Function CheckIfCanCreate() As Boolean
        Try
            Dim DsCheck As New DataTable
            Dim MyOleDbConn As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;user id=admin;Jet OLEDB:Database Password=YOUR_DB_PASSWORD;Data Source=" + Application.StartupPath + "\Database\WCORG.mdb")
            MyOleDbConn.Open()
            Dim MyOleDbDataAdapter As New OleDbDataAdapter("Select * from organisation", MyOleDbConn)
            MyOleDbDataAdapter.Fill(DsCheck)
            MyOleDbConn.Close()


            If IsDemo Then
                If DsCheck.Rows.Count < 1 Then
                    Return True
                Else
                    Return False
                End If
            ElseIf MaxCompaniesAllowed = 5 Then
                If DsCheck.Rows.Count < 5 Then
                    Return True
                Else
                    Return False
                End If
            Else
                Return True
            End If

        Catch ex As Exception
            ' Any failure, such as the database not opening, is treated as "cannot create". Both
            ' restore entry points then skip their work.
            Return False
        End Try

    End Function

#End Region

#Region "Backup 1 Company"


    ''' <summary>
    ''' Expects a path that is already on the server side. It returns the file's bytes passed
    ''' through Compress, or Nothing with errMsg set if the path check or the read fails.
    ''' </summary>
    Public Function GetFileFromServer(ByVal SourceFile As String, ByRef errMsg As String) As Byte()
        errMsg = ""
        Dim bytImage() As Byte = Nothing

        Try
            If Not IsUnderStartupPath(SourceFile) Then
                Throw New UnauthorizedAccessException("Access to the path '" & SourceFile & "' is denied.")
            End If
            bytImage = Compress(File.ReadAllBytes(SourceFile))
        Catch ex As Exception
            errMsg = ex.Message
            bytImage = Nothing
        End Try
        Return bytImage
    End Function

    ''' <summary>
    ''' Maps a client-side path onto StartupPath and delegates to GetFileFromServer. That call
    ''' checks the path again and may overwrite errMsg with its own error.
    ''' </summary>
    Public Function GetFile(ByVal ApplicationStartupPath As String, ByVal SourceFile As String, ByRef errMsg As String) As Byte()
        errMsg = ""
        Dim bytImage() As Byte = Nothing

        Try
            ' Lowercasing both strings makes the prefix match case-insensitive. The resulting path
            ' is all lowercase, which still resolves on a case-insensitive Windows file system.
            SourceFile = SourceFile.ToLower().Replace(ApplicationStartupPath.ToLower(), Application.StartupPath.ToLower())
            If Not IsUnderStartupPath(SourceFile) Then
                Throw New UnauthorizedAccessException("Access to the path '" & SourceFile & "' is denied.")
            End If
            bytImage = GetFileFromServer(SourceFile, errMsg)
        Catch ex As Exception
            errMsg = ex.Message
            bytImage = Nothing
        End Try
        Return bytImage
    End Function

    ''' <summary>
    ''' Writes uploaded bytes to a client-mapped path under StartupPath, creating the file or
    ''' overwriting it. The target folder must already exist; otherwise the error lands in errMsg.
    ''' </summary>
    Public Sub SendFile(ByVal ApplicationStartupPath As String, ByVal fileName As String, ByVal data() As Byte, ByRef errMsg As String)
        errMsg = ""
        Try
            fileName = fileName.ToLower().Replace(ApplicationStartupPath.ToLower(), Application.StartupPath.ToLower())
            If Not IsUnderStartupPath(fileName) Then
                Throw New UnauthorizedAccessException("Access to the path '" & fileName & "' is denied.")
            End If
            File.WriteAllBytes(fileName, data)

        Catch ex As Exception
            errMsg = ex.Message
        End Try
    End Sub

    ''' <summary>
    ''' Shared containment check used by every file entry point. GetFullPath resolves relative
    ''' segments, so "StartupPath\..\Other" fails the check. A relative target is resolved against
    ''' the process's current directory.
    ''' </summary>
    Private Shared Function IsUnderStartupPath(ByVal target As String) As Boolean
        ' Exactly one separator is appended to the base. This stops a sibling folder such as
        ' "C:\App2" from passing a check for "C:\App". It also means StartupPath itself, without a
        ' trailing separator, does not count as inside.
        Dim basePath As String = IO.Path.GetFullPath(Application.StartupPath).TrimEnd(IO.Path.DirectorySeparatorChar, IO.Path.AltDirectorySeparatorChar) + IO.Path.DirectorySeparatorChar
        Dim fullPath As String = IO.Path.GetFullPath(target)
        Return fullPath.StartsWith(basePath, StringComparison.OrdinalIgnoreCase)
    End Function

    ''' <summary>
    ''' Bulk-restore preview: unpacks an uploaded archive into StartupPath\Temp and fills htcomp
    ''' with backup CompanyID to CompanyName pairs read from its Org.txt. If CheckIfCanCreate is
    ''' False, nothing runs and the function falls through to its default False result without
    ''' setting err.
    ''' </summary>
    Public Function Restore_BulkFileList_Server(ByVal bdata() As Byte, ByRef htcomp As Hashtable, ByRef err As String) As Boolean

        Try

            If CheckIfCanCreate() Then


                Dim InitPath As String = ""
                If bdata IsNot Nothing Then
                    Dim PathTemp As String = IO.Path.GetTempPath
                    Dim fleName As String
                    ' The temp folder name uses only day, month and year, so two calls on the same
                    ' day share a folder. The second call wipes what the first left there.
                    fleName = DateTime.Now.ToString("ddMMyyy")
                    PathTemp = PathTemp + fleName
                    InitPath = PathTemp + "\a.xbrl"
                    'copied file
                    If Directory.Exists(PathTemp) Then
                        Directory.Delete(PathTemp, True)
                        Directory.CreateDirectory(PathTemp)
                    Else
                        Directory.CreateDirectory(PathTemp)
                    End If

                    If File.Exists(PathTemp + "\a.xbrl") Then
                        File.Delete(PathTemp + "\a.xbrl")
                        File.WriteAllBytes(PathTemp + "\a.xbrl", bdata)
                    Else
                        File.WriteAllBytes(PathTemp + "\a.xbrl", bdata)

                    End If

                End If

                ' StartupPath\Temp is emptied before every restore. Anything left from an earlier
                ' restore is lost at this point.
                If Directory.Exists(Application.StartupPath + "\Temp") Then
                    Directory.Delete(Application.StartupPath + "\Temp", True)
                    Directory.CreateDirectory(Application.StartupPath + "\Temp")
                Else
                    Directory.CreateDirectory(Application.StartupPath + "\Temp")
                End If

                Try
                    ' If bdata was Nothing, InitPath is still empty, so this copy throws and the
                    ' method returns False with err set. The second copy gives the archive a .zip
                    ' name before ZipFile opens it.
                    File.Copy(InitPath, Application.StartupPath + "\Temp\a", True)
                    File.Copy(Application.StartupPath + "\Temp\a", Application.StartupPath + "\Temp\abc.zip", True)
                Catch ex As Exception
                    err = ex.Message
                    Return False
                End Try
                Using zip As New ZipFile(Application.StartupPath + "\Temp\abc.zip")
                    ' Errors from opening or extracting the archive reach the outer Catch, which
                    ' sets err.
                    zip.ExtractAll(Application.StartupPath + "\Temp", ExtractExistingFileAction.OverwriteSilently)
                End Using

                Try
                    ReadTextFile_ForBulkRestore(Application.StartupPath + "\Temp", htcomp)
                    File.Delete(Application.StartupPath + "\Temp\Org.txt")
                    If File.Exists(InitPath) Then
                        File.Delete(InitPath)
                    End If
                    Return True
                Catch ex As Exception
                    ' A failure while reading Org.txt returns False without setting err. The inner
                    ' reader has already written the message to the log.
                    Return False
                End Try
            End If

        Catch ex As Exception
            err = ex.Message
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Single-company restore: unpacks the uploaded archive, then hands off to ReadTextFile. That
    ''' method creates or overwrites the company and sets res_CompName, which is returned through
    ''' CompName. As with the bulk version, it returns False without setting err when
    ''' CheckIfCanCreate refuses.
    ''' </summary>
    Public Function RestoreComp(ByVal bdata() As Byte, ByRef CompName As String, ByRef err As String, Optional ByVal ovrwrt As Boolean = False) As Boolean
        Try

            If CheckIfCanCreate() Then
                Dim InitPath As String = ""

                If bdata IsNot Nothing Then
                    Dim PathTemp As String = IO.Path.GetTempPath
                    Dim fleName As String
                    ' Adding seconds to the folder name separates calls made in different seconds.
                    ' Calls within the same second still share, and wipe, one folder.
                    fleName = DateTime.Now.ToString("ssddMMyyy")
                    PathTemp = PathTemp + fleName
                    InitPath = PathTemp + "\a.wxbrl"
                    'copied file
                    If Directory.Exists(PathTemp) Then
                        Directory.Delete(PathTemp, True)
                        Directory.CreateDirectory(PathTemp)
                    Else
                        Directory.CreateDirectory(PathTemp)
                    End If

                    If File.Exists(PathTemp + "\a.wxbrl") Then
                        File.Delete(PathTemp + "\a.wxbrl")
                        File.WriteAllBytes(PathTemp + "\a.wxbrl", bdata)
                    Else
                        File.WriteAllBytes(PathTemp + "\a.wxbrl", bdata)
                    End If


                End If

                Dim path As String = InitPath

                If Directory.Exists(Application.StartupPath + "\Temp") Then
                    Directory.Delete(Application.StartupPath + "\Temp", True)
                    Directory.CreateDirectory(Application.StartupPath + "\Temp")
                Else
                    Directory.CreateDirectory(Application.StartupPath + "\Temp")
                End If

                Try
                    File.Copy(path, Application.StartupPath + "\Temp\a", True)
                    File.Copy(Application.StartupPath + "\Temp\a", Application.StartupPath + "\Temp\abc.zip", True)
                Catch ex As Exception
                    err = ex.Message
                    Return False
                End Try
                Using zip As New ZipFile(Application.StartupPath + "\Temp\abc.zip")
                    zip.ExtractAll(Application.StartupPath + "\Temp", ExtractExistingFileAction.OverwriteSilently)
                End Using

                Try
                    ' ReadTextFile depends on the Org.txt that was just extracted into Temp. Temp
                    ' is deleted only after it succeeds, so on failure the extracted files stay
                    ' there.
                    ReadTextFile(ovrwrt)
                    Directory.Delete(Application.StartupPath + "\Temp", True)
                Catch ex As Exception
                    err = ex.Message
                    Return False
                End Try
                ' res_CompName is instance state written by ReadTextFile. It is valid here only
                ' because ReadTextFile ran without error just above.
                CompName = res_CompName
                err = ""
                Return True
            End If

        Catch ex As Exception
            err = ex.Message
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Loads the whole Organisation table into DS_Comp through a separate RemoteServer instance.
    ''' Any exception is swallowed, which leaves DS_Comp as an empty DataSet.
    ''' </summary>
    Private Sub GetComp()
        Dim Rserver As New RemoteServer
        Dim Cn As String = ""
        Rserver.InitialiseConn(Cn, "Provider=Microsoft.Jet.OLEDB.4.0;user id=admin;Jet OLEDB:Database Password=YOUR_DB_PASSWORD;Data Source=" + Application.StartupPath + "\Database\WCORG.mdb", Application.StartupPath, 0)
        Try

            DS_Comp = New DataSet
            Rserver.GetDataSet(Cn, "Select * from Organisation", errorMessage, DS_Comp, "Organisation")

        Catch ex As Exception

        Finally

        End Try

    End Sub

    ''' <summary>
    ''' Parses every "ID^CompanyID^CompanyName^" line in Org.txt into htcomp. For example,
    ''' "7^3^Alpha^" drops its last character to give "7^3^Alpha"; the second field, "3", becomes
    ''' the key and the text after the last "^", "Alpha", becomes the value.
    ''' </summary>
    Private Sub ReadTextFile_ForBulkRestore(ByVal Restorepath As String, ByRef htcomp As Hashtable)
        Dim CompId As String
        Dim Line As String
        Dim CompName As String
        Dim nametring As String
        Dim Cnt As Integer = 0
        Try
            ' A fresh Hashtable replaces whatever the caller passed in, so the result never mixes
            ' with earlier entries.
            htcomp = New Hashtable
            Using fileReader As StreamReader = New StreamReader(Restorepath + "\Org.txt")
            Dim s As String
            While fileReader.Peek >= 0
                s = String.Empty
                s = fileReader.ReadLine()
                ' An empty line makes the length here -1, so Substring throws. A company name that
                ' contains "^" keeps only the part after its last "^".
                Line = s.Trim.Substring(0, s.Trim.Length - 1)
                nametring = s.Trim.Substring(0, s.IndexOf("^"))
                CompId = s.Split("^"c)(1).ToString
                CompName = Line.Substring(Line.LastIndexOf("^") + 1)
                ' A CompanyID that appears twice makes Add throw. The error is logged and
                ' rethrown, so the bulk preview returns False.
                htcomp.Add(CompId.ToString.Trim, CompName.ToString.Trim)
                Cnt = Cnt + 1
            End While
            fileReader.Dispose()
            fileReader.Close()
            End Using
        Catch e As Exception

            WriteLog("ReadTextFile ForBulkRestore Server" + e.Message)
            Throw
        End Try

    End Sub


    ''' <summary>
    ''' Restores the one company described by StartupPath\Temp\Org.txt. An existing name is either
    ''' overwritten in place (ovrwrt) or added as a copy with " [newId]" appended. A new name is
    ''' inserted unchanged. In every case the company data is then copied from the backup id to the
    ''' target id.
    ''' </summary>
    Private Sub ReadTextFile(Optional ByVal ovrwrt As Boolean = False)
        Dim Rserver As New RemoteServer
        Rserver.InitialiseConn("", "Provider=Microsoft.Jet.OLEDB.4.0;user id=admin;Jet OLEDB:Database Password=YOUR_DB_PASSWORD;Data Source=" + Application.StartupPath + "\Database\WCORG.mdb", Application.StartupPath, 0)
        Dim sText As String
        Dim CompId As String
        Dim Line As String
        Dim CompName As String
        Dim nametring As String
        Dim Xcompid As Integer
        Dim Sql As String
        Dim strupdate As String
        nametring = ""
        sText = File.ReadAllText(Application.StartupPath + "\Temp\Org.txt")
        ' The whole file is treated as one record. With several lines, CompId would come from the
        ' first line and CompName from the last.
        Line = sText.Trim.Substring(0, sText.Trim.Length - 1)
        nametring = sText.Trim.Substring(0, sText.IndexOf("^"))
        CompId = sText.Split("^"c)(1).ToString
        CompName = Line.Substring(Line.LastIndexOf("^") + 1)
        ' This stores the name for RestoreComp to return, and it is set before any database work,
        ' so it is set even if a later step fails.
        res_CompName = CompName
        ''#####################################################################################

        'Check company existence
        Sql = ""
        If IsCompExist(CompName) Then
            ''#####################################################################################
            If ovrwrt Then
                Rserver.InitialiseConn(Sql, "Provider=Microsoft.Jet.OLEDB.4.0;user id=admin;Jet OLEDB:Database Password=YOUR_DB_PASSWORD;Data Source=" + Application.StartupPath + "\Database\WCORG.mdb", Application.StartupPath, 0)

                Dim dDS As New DataTable
                ' The lookup matches on name only, while IsCompExist also requires Del_Flag 0. The
                ' first row returned becomes the overwrite target; with no row, Rows(0) throws.
                Rserver.GetDataTable(Sql, "select CompanyId From Organisation where CompanyName = '" & CompName.Replace("'", "''") & "'", errorMessage, dDS, "tbl")

                ' Val gives 0 for text that is not numeric.
                Xcompid = Val(dDS.Rows(0).Item(0).ToString)
                CopyMdb(CompId, Xcompid)

                copyBackupFile(CompId, Xcompid, "")
            Else
                Xcompid = GetMaxID()
                Rserver.InitialiseConn(Sql, "Provider=Microsoft.Jet.OLEDB.4.0;user id=admin;Jet OLEDB:Database Password=YOUR_DB_PASSWORD;Data Source=" + Application.StartupPath + "\Database\WCORG.mdb", Application.StartupPath, 0)
                ' The new row's name gets its id as a suffix, for example "Alpha [12]", so it does
                ' not clash with the existing company of the same name.
                strupdate = "Insert into Organisation (CompanyID,CompanyName,Del_Flag) values(" & Xcompid & ",'" & CompName.Replace("'", "''") & " [" & Xcompid & "]',0)"
                ' The copy proceeds when rows were affected or when no error message came back. An
                ' insert that reports neither skips the copy without raising anything.
                If Rserver.ExecuteNonQueryNew(Sql, strupdate, errorMessage, Nothing) > 0 Or errorMessage.Trim = "" Then
                    CopyMdb(CompId, Xcompid)
                    copyBackupFile(CompId, Xcompid, "")
                End If
            End If

        Else

            Xcompid = GetMaxID()
            Rserver.InitialiseConn(Sql, "Provider=Microsoft.Jet.OLEDB.4.0;user id=admin;Jet OLEDB:Database Password=YOUR_DB_PASSWORD;Data Source=" + Application.StartupPath + "\Database\WCORG.mdb", Application.StartupPath, 0)
            ' No conflict exists on this path, so the name is stored unchanged after passing
            ' through AssignDatabasepChar.
            strupdate = "Insert into Organisation (CompanyID,CompanyName,Del_Flag) values(" & Xcompid & ",'" & AssignDatabasepChar(CompName) & "',0)"
            If Rserver.ExecuteNonQueryNew(Sql, strupdate, errorMessage, Nothing) > 0 Or errorMessage.Trim = "" Then
                CopyMdb(CompId, Xcompid)
                copyBackupFile(CompId, Xcompid, "")
            End If
        End If

    End Sub
#End Region

#Region "Bulk Restore"
    ''' <summary>
    ''' Restores every company in htrestore, which is keyed by backup CompanyID with company names
    ''' as values, as produced by the bulk preview. The prompts appear as MsgBox dialogs on the
    ''' machine running this process. Any exception is swallowed and returns False.
    ''' </summary>
    Public Function Restore_AllComp_Server(ByVal htrestore As Hashtable) As Boolean
        Try
            Dim SerObj As New RemoteServer
            Dim IsExist As Boolean = False
            SerObj.InitialiseConn("", "Provider=Microsoft.Jet.OLEDB.4.0;user id=admin;Jet OLEDB:Database Password=YOUR_DB_PASSWORD;Data Source=" + Application.StartupPath + "\Database\WCORG.mdb", Application.StartupPath, 0)
            For Each k As String In htrestore.Values
                If IsCompExist(k.ToString.Trim) Then
                    IsExist = True
                End If
            Next
            Dim rslt As MsgBoxResult
            If IsExist = True Then
                ' Cancel is offered only when some name already exists. Yes means overwrite
                ' matching companies in place; No means add every company as a new copy.
                rslt = MsgBox("Company already Exist! Do you want to overwrite it", MsgBoxStyle.YesNoCancel, "Restore Web-XBRL")
            Else
                rslt = MsgBox("Do you want to restore data", MsgBoxStyle.YesNo, "Restore Web-XBRL")

            End If

            ' With no existing names, No aborts the restore. With existing names, only Cancel
            ' aborts, and No continues as "add all as copies".
            If rslt = MsgBoxResult.Cancel OrElse (Not IsExist AndAlso rslt = MsgBoxResult.No) Then
                Return False
            End If

            Dim Sql As String
            Dim compId As Integer
            Dim strupdate As String

            Sql = ""
            strupdate = ""
            Dim dynKey As DictionaryEntry

            For Each dynKey In htrestore

                ' Under Yes, names that exist are overwritten into their current id. Names that do
                ' not exist are inserted with a " [id]" suffix, even though they have no conflict.
                If rslt = MsgBoxResult.Yes Then

                    If IsCompExist(dynKey.Value.ToString.Trim) Then
                        SerObj.InitialiseConn(Sql, "Provider=Microsoft.Jet.OLEDB.4.0;user id=admin;Jet OLEDB:Database Password=YOUR_DB_PASSWORD;Data Source=" + Application.StartupPath + "\Database\WCORG.mdb", Application.StartupPath, 0)

                        Dim dDS As New DataTable
                        ' As in ReadTextFile, this lookup ignores Del_Flag and takes the first
                        ' row. An empty result makes Rows(0) throw, which ends the whole loop with
                        ' False.
                        SerObj.GetDataTable(Sql, "select CompanyId From Organisation where CompanyName = '" & dynKey.Value.ToString.Trim.Replace("'", "''") & "'", errorMessage, dDS, "tbl")

                        compId = Val(dDS.Rows(0).Item(0).ToString)
                        CopyMdb_BulkRestore(dynKey.Key.ToString.Trim, compId)
                        copyBackupFile(dynKey.Key.ToString.Trim, compId, "")
                    Else
                        compId = GetMaxID()
                        SerObj.InitialiseConn(Sql, "Provider=Microsoft.Jet.OLEDB.4.0;user id=admin;Jet OLEDB:Database Password=YOUR_DB_PASSWORD;Data Source=" + Application.StartupPath + "\Database\WCORG.mdb", Application.StartupPath, 0)
                        strupdate = "Insert into Organisation (CompanyID,CompanyName,Del_Flag) values(" & compId & ",'" & dynKey.Value.ToString.Trim.Replace("'", "''") & " [" & compId & "]',0)"
                        If SerObj.ExecuteNonQueryNew(Sql, strupdate, errorMessage, Nothing) > 0 Or errorMessage.Trim = "" Then
                            CopyMdb_BulkRestore(dynKey.Key.ToString.Trim, compId)
                            copyBackupFile(dynKey.Key.ToString.Trim, compId, "")
                        End If
                    End If
                ElseIf rslt = MsgBoxResult.No Then
                    compId = GetMaxID()

                    SerObj.InitialiseConn(Sql, "Provider=Microsoft.Jet.OLEDB.4.0;user id=admin;Jet OLEDB:Database Password=YOUR_DB_PASSWORD;Data Source=" + Application.StartupPath + "\Database\WCORG.mdb", Application.StartupPath, 0)
                    strupdate = "Insert into Organisation (CompanyID,CompanyName,Del_Flag) values(" & compId & ",'" & dynKey.Value.ToString.Trim.Replace("'", "''") & " [" & compId & "]',0)"
                    If SerObj.ExecuteNonQueryNew(Sql, strupdate, errorMessage, Nothing) > 0 Or errorMessage.Trim = "" Then
                        CopyMdb_BulkRestore(dynKey.Key.ToString.Trim, compId)
                        copyBackupFile(dynKey.Key.ToString.Trim, compId, "")
                    End If
                End If

            Next

            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Checks for a company with this name whose Del_Flag is 0. The scalar result is converted with
    ''' CInt, and a value above zero counts as existing.
    ''' </summary>
    Private Function IsCompExist(ByVal OrgName As String) As Boolean
        Try
            Dim SerObj1 As New RemoteServer
            Dim Cn As String = ""
            SerObj1.InitialiseConn(Cn, "Provider=Microsoft.Jet.OLEDB.4.0;user id=admin;Jet OLEDB:Database Password=YOUR_DB_PASSWORD;Data Source=" + Application.StartupPath + "\Database\WCORG.mdb", Application.StartupPath, 0)
            Dim msg As String = ""
            Dim found As Object = SerObj1.executeScalarNew(Cn, "Select * From Organisation where CompanyName='" & AssignDatabasepChar(OrgName) & "' and Del_Flag = 0", msg, Nothing)
            ' A non-empty message from the scalar query becomes an exception and is rethrown to
            ' the caller, so a database error aborts a restore rather than being read as "not
            ' found".
            If msg <> "" Then Throw New Exception(msg)
            If CInt(found) > 0 Then
                Return True
            Else
                Return False
            End If

        Catch ex As Exception
            Throw
        Finally

        End Try
    End Function
#End Region
End Class
