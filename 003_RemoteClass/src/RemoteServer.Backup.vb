Imports System.Data.OleDb
Imports System.IO
Imports System.Xml
Imports System.Math
Imports System.Security.Cryptography
Imports System.Windows.Forms
Imports RemotClas = RemoteClass.RemoteServer
Imports WebControlCS

Partial Public Class RemoteServer
    Inherits MarshalByRefObject
    Implements IDisposable

    ''' <summary>
    ''' Reloads the permitted client names from the encrypted BackUP.enc file beside the executable.
    ''' The names are kept in two places: the ar_Users list and a Hashtable keyed by the same name.
    ''' The Hashtable becomes XBRL.ClientList, which IsValidClient reads right after calling this
    ''' method.
    ''' </summary>
    Public Sub FillClientList()
        WriteLog("Filling Client List")
        Dim ObjDoc As New XmlDocument
        Dim UserListNodes As XmlNodeList
        Dim I As Integer = 0
        Dim xPath As String = ""
        Dim objClientList As New Hashtable
        ' The base folder for BackUP.enc is the running application's folder, not the current
        ' working directory.
        xPath = Application.StartupPath
        ar_Users = New ArrayList
        ' If the file is missing, CreateUserFile is called and ClientList ends up as an empty
        ' table, not Nothing.
        If File.Exists(xPath & "\BackUP.enc") = True Then
            Try
                ' The decrypted text must be one well-formed XML document. Any decrypt or parse
                ' failure goes to the Catch, which removes the file.
                ObjDoc.LoadXml(DecryptFile(xPath & "\BackUP.enc", GenrateDecryptCode()))
                ' Every element named uln is read, wherever it sits in the document.
                UserListNodes = ObjDoc.GetElementsByTagName("uln")
                For I = 0 To UserListNodes.Count - 1
                    ' Names are upper-cased and trimmed before use. Blank entries are skipped, so
                    ' " abc " and "ABC" count as the same client.
                    If UserListNodes(I).InnerText.ToUpper.Trim.Length > 0 Then
                        ar_Users.Add(UserListNodes(I).InnerText.ToUpper.Trim)
                        ' Hashtable.Add throws on a key it already holds. A repeated name
                        ' therefore sends control to the Catch, which deletes the file and keeps
                        ' only the names read before the repeat.
                        objClientList.Add(UserListNodes(I).InnerText.ToUpper.Trim, UserListNodes(I).InnerText.ToUpper.Trim)
                    End If
                Next
            Catch ex As Exception
                ' A failed read is logged, and the backing file is removed so the next call starts
                ' from CreateUserFile.
                WriteLog("Error Occurs in FillClientList : " & ex.Message)
                Dim delFile As New FileInfo(xPath & "\BackUP.enc")
                If delFile.Exists = True Then
                    delFile.Delete()
                End If
                delFile = Nothing
            End Try
        Else
            CreateUserFile("")
        End If

        ' ClientList is assigned on every path that reaches here, including after a caught error,
        ' when it holds whatever names were read.
        XBRL.ClientList = objClientList
    End Sub

    ''' <summary>
    ''' Decides whether a client machine may connect. It accepts the server's own machine name or a
    ''' name already listed, and it adds a new name only while the list is below
    ''' XBRL.MaxUsersAllowed.
    ''' </summary>
    Public Function IsValidClient(ByVal ClientName As String) As Boolean
        Try
            ' The list is reread from disk on every check, so changes to BackUP.enc take effect on
            ' the next call.
            FillClientList()
        Catch ex As Exception
            WriteLog("Filling Client Data : " & ex.Message)
        End Try

        ' The comparison ignores case and surrounding spaces. The local machine is always accepted
        ' and never added to the list.
        If System.Environment.MachineName.ToUpper.Trim = ClientName.Trim.ToUpper Then
            WriteLog("1. IsValidClient = true")
            Return True
        End If
        If Not XBRL.ClientList Is Nothing Then
            ' Keys are stored upper-cased and trimmed, so the lookup applies the same
            ' normalisation to ClientName.
            If Not XBRL.ClientList.Item(ClientName.Trim.ToUpper) Is Nothing Then
                WriteLog("2. IsValidClient = true")
                Return True
            ElseIf XBRL.ClientList.Count < XBRL.MaxUsersAllowed Then
                AddUser(ClientName.Trim.ToUpper)
                WriteLog("3. IsValidClient = true")
                Return True
            Else
                WriteLog("IsValidClient = false")
                Return False
            End If
        Else
            ' When no list exists at all, the client is added without any limit check.
            AddUser(ClientName.Trim.ToUpper)
            WriteLog("4. IsValidClient = true")
            Return True
        End If

    End Function

    ''' <summary>
    ''' Makes sure WCORG.mdb contains a RegistrationInfo table and creates it if absent. Any
    ''' failure, including a missing database file, is silently ignored.
    ''' </summary>
    Public Sub CheckOrgDatabase()
        Try
            Dim SqlCon As OleDbConnection
            Dim AccessTbl As DataTable
            SqlCon = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;user id=admin;Jet OLEDB:Database Password=YOUR_DB_PASSWORD;Data Source=" & Application.StartupPath & "\Database\WCORG.mdb")

            SqlCon.Open()
            ' The schema is read on an open connection, which is closed again before the table
            ' check and before CreateSettingTable opens its own.
            AccessTbl = SqlCon.GetSchema("Tables")

            SqlCon.Close()
            Dim DS() As DataRow
            ' No matching row means the table does not exist yet.
            DS = AccessTbl.Select("Table_Name='RegistrationInfo'")
            If DS.Length = 0 Then
                CreateSettingTable()
            End If

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Only called when RegistrationInfo is absent. Running it when the table exists would make the
    ''' CREATE TABLE fail.
    ''' </summary>
    Private Sub CreateSettingTable()
        Dim tCon As OleDbConnection
        Dim tCmd As OleDbCommand
        tCon = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;user id=admin;Jet OLEDB:Database Password=YOUR_DB_PASSWORD;Data Source=" & Application.StartupPath & "\Database\WCORG.mdb")
        ' ID is an AUTOINCREMENT column. The numeric fields are DECIMAL(18) and the text fields
        ' are limited to 255 characters.
        tCmd = New OleDbCommand("CREATE TABLE RegistrationInfo([ID] AUTOINCREMENT,[RegDate] DECIMAL(18),[tmr] DECIMAL(18),[RegKey] TEXT(255),[Cdkey] TEXT(255),[ActKey] TEXT(255), [FlagN1] DECIMAL(18) , [FlagN2] DECIMAL(18) ,[FlagC1] TEXT(255) ,[FlagC2] TEXT(255))", tCon)
        tCon.Open()
        tCmd.ExecuteNonQuery()
        tCon.Close()
    End Sub

    ''' <summary>
    ''' Creates two empty marker files, one under Settings beside the application and one in the
    ''' Windows system folder. CheckFlgFileExists reports their presence and DeleteFlagFiles removes
    ''' them.
    ''' </summary>
    Public Sub CreateFlagFiles()
        If File.Exists(Application.StartupPath & "\Settings\BsXbrlReg.enc") = False Then
            Try
                ' Failures, such as a missing Settings folder or no write access, are swallowed,
                ' so either marker may be absent afterwards.
                File.Create(Application.StartupPath & "\Settings\BsXbrlReg.enc")
            Catch ex As Exception
            End Try
        End If
        ' Writing to the system folder usually needs elevated rights. Without them the Catch hides
        ' the failure.
        If File.Exists(System.Environment.GetFolderPath(System.Environment.SpecialFolder.System) & "\WinBsXbrl.enc") = False Then
            Try
                File.Create(System.Environment.GetFolderPath(System.Environment.SpecialFolder.System) & "\WinBsXbrl.enc")
            Catch ex As Exception
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Each file is deleted independently, and errors are ignored, so one failure does not stop the
    ''' other delete.
    ''' </summary>
    Public Sub DeleteFlagFiles()
        If File.Exists(Application.StartupPath & "\Settings\BsXbrlReg.enc") Then
            Try
                File.Delete(Application.StartupPath & "\Settings\BsXbrlReg.enc")
            Catch ex As Exception
            End Try
        End If
        If File.Exists(System.Environment.GetFolderPath(System.Environment.SpecialFolder.System) & "\WinBsXbrl.enc") Then
            Try
                File.Delete(System.Environment.GetFolderPath(System.Environment.SpecialFolder.System) & "\WinBsXbrl.enc")
            Catch ex As Exception
            End Try
        End If
    End Sub

    Public Function CheckFlgFileExists() As Boolean
        ' Finding either marker is enough for True.
        If File.Exists(Application.StartupPath & "\Settings\BsXbrlReg.enc") Or File.Exists(System.Environment.GetFolderPath(System.Environment.SpecialFolder.System) & "\WinBsXbrl.enc") Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Clears msg and returns False on every call. CdKy and RegId are left unchanged.
    ''' </summary>
    Public Function isSoftwareActivated(ByRef CdKy As String, ByRef RegId As String, ByRef msg As String) As Boolean
        msg = ""
        Return False
    End Function

    ''' <summary>
    ''' Builds one zip of the databases for every company id in the keys of Ht_View and returns its
    ''' bytes. The files are staged in a fresh temp folder, a text file is added by
    ''' WriteTextFileButton_AllComp, and the folder is compressed. On failure, err gets the message
    ''' and Nothing is returned.
    ''' </summary>
    Public Function CreateBackup_AllComp(ByVal Ht_View As Hashtable, ByRef err As String, ByVal AllYr As Boolean, ByVal CurrYear As String, ByRef BackfileCreate As Boolean) As Byte()
        Dim ZipClass As New WebControlCS.ClsZip32
        Dim TmpPath As String
        TmpPath = System.IO.Path.GetTempPath()
        Dim bytdr As Byte()
        Dim StartupPath As String
        Dim TmpCompId As String
        ' A date prefix plus a GUID without dashes makes the folder name unique per call.
        TmpCompId = System.DateTime.Now.ToString("ddMMyyy") & Guid.NewGuid().ToString("N")
        Dim arrBkpcomp As New ArrayList
        StartupPath = TmpPath & TmpCompId
        ' A leftover folder with the same name is wiped so no stale files enter the zip.
        If Directory.Exists(StartupPath) = True Then
            Directory.Delete(StartupPath, True)
            Directory.CreateDirectory(StartupPath)
        Else
            Directory.CreateDirectory(StartupPath)
        End If
        WriteLog("Directory create backup file")
        err = ""

        Try

            ' IsFileNamePart stops a year or id from adding path separators to the database paths
            ' built below.
            If Not IsFileNamePart(CurrYear) Then
                Throw New ArgumentException("Invalid year.", "CurrYear")
            End If

            ' Each company's files are copied under names that keep the company id and year apart,
            ' so companies cannot overwrite each other.
            For Each CompId As String In Ht_View.Keys

                If Not IsFileNamePart(CompId) Then
                    Throw New ArgumentException("Invalid company id.", "Ht_View")
                End If

                If AllYr Then
                    ' Covers every year from 2012 up to CurrYear inclusive. A non-numeric CurrYear
                    ' throws here and is reported through err.
                    For CurrntYr = 2012 To Convert.ToInt32(CurrYear.ToString)

                        Dim tblUnit As New DataTable
                        Dim TmpYear As String = CurrntYr.ToString
                        Dim Filename As String = Application.StartupPath & "\Database(" & TmpYear.ToString & ")\Comp" & CompId.ToString.Trim & ".mdb"

                        If System.IO.File.Exists(Filename) = True Then
                            Dim conncomp As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;user id=admin;Jet OLEDB:Database Password=YOUR_DB_PASSWORD;Data Source=" & Application.StartupPath & "\Database(" & TmpYear.ToString & ")\Comp" & CompId.ToString.Trim & ".mdb")
                            ' Only UnitMaster rows whose DelFlag is '0' lead to unit files being
                            ' copied. Fill opens and closes the connection itself.
                            Dim da As New OleDbDataAdapter("Select * From UnitMaster where DelFlag='0'", conncomp)
                            da.Fill(tblUnit)
                            For Each dr As DataRow In tblUnit.Rows
                                Dim Unitfn As String = ""
                                Unitfn = Application.StartupPath & "\Database(" & TmpYear.ToString & ")\Unit" & CompId.ToString.Trim & "_" & dr("Id") & ".mdb"
                                If System.IO.File.Exists(Unitfn) Then
                                    ' The year goes into the copied name, e.g. Unit5_3.mdb from
                                    ' Database(2020) becomes Unit5_3.mdb(2020), so several years
                                    ' can sit in one folder.
                                    System.IO.File.Copy(Application.StartupPath & "\Database(" & TmpYear.ToString & ")\Unit" & CompId.ToString.Trim & "_" & dr("Id") & ".mdb", StartupPath & "\Unit" & CompId.ToString.Trim & "_" & dr("Id") & ".mdb(" & TmpYear.ToString & ")")
                                End If
                            Next
                            ' The yearless company database is copied once per company, the first
                            ' time any year exists for it.
                            If System.IO.File.Exists(Application.StartupPath & "\Database\Comp" & CompId.ToString.Trim & ".mdb") Then
                                If Not System.IO.File.Exists(StartupPath & "\Comp" & CompId.ToString.Trim & ".mdb") Then
                                    System.IO.File.Copy(Application.StartupPath & "\Database\Comp" & CompId.ToString.Trim & ".mdb", StartupPath & "\Comp" & CompId.ToString.Trim & ".mdb")
                                    BackfileCreate = True
                                End If
                            End If
                            ' BackfileCreate is only ever set to True here, never reset, so the
                            ' caller's initial value remains when nothing is copied.
                            If Not System.IO.File.Exists(StartupPath & "\Comp" & CompId.ToString.Trim & ".mdb(" & TmpYear.ToString & ")") Then
                                System.IO.File.Copy(Application.StartupPath & "\Database(" & TmpYear.ToString & ")\Comp" & CompId.ToString.Trim & ".mdb", StartupPath & "\Comp" & CompId.ToString.Trim & ".mdb(" & TmpYear.ToString & ")")
                                If Not arrBkpcomp.Contains(CompId.ToString.Trim) Then
                                    arrBkpcomp.Add(CompId.ToString.Trim)
                                End If
                                BackfileCreate = True
                            End If
                        End If
                    Next
                Else
                    ' Same copy steps as the loop above, for CurrYear alone.
                    Dim tblUnit As New DataTable
                    Dim TmpYear As String = CurrYear.ToString
                    Dim Filename As String = Application.StartupPath & "\Database(" & TmpYear.ToString & ")\Comp" & CompId.ToString.Trim & ".mdb"
                    If System.IO.File.Exists(Filename) = True Then
                        Dim conncomp As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;user id=admin;Jet OLEDB:Database Password=YOUR_DB_PASSWORD;Data Source=" & Application.StartupPath & "\Database(" & TmpYear.ToString & ")\Comp" & CompId.ToString.Trim & ".mdb")
                        Dim da As New OleDbDataAdapter("Select * From UnitMaster where DelFlag='0'", conncomp)
                        da.Fill(tblUnit)
                        For Each dr As DataRow In tblUnit.Rows
                            Dim Unitfn As String = ""
                            Unitfn = Application.StartupPath & "\Database(" & TmpYear.ToString & ")\Unit" & CompId.ToString.Trim & "_" & dr("Id") & ".mdb"
                            If System.IO.File.Exists(Unitfn) Then
                                System.IO.File.Copy(Application.StartupPath & "\Database(" & TmpYear.ToString & ")\Unit" & CompId.ToString.Trim & "_" & dr("Id") & ".mdb", StartupPath & "\Unit" & CompId.ToString.Trim & "_" & dr("Id") & ".mdb(" & CurrYear.ToString & ")")
                            End If
                        Next
                        If Directory.Exists(StartupPath) Then

                            If System.IO.File.Exists(Application.StartupPath & "\Database\Comp" & CompId.ToString.Trim & ".mdb") Then
                                If Not System.IO.File.Exists(StartupPath & "\Comp" & CompId.ToString.Trim & ".mdb") Then
                                    System.IO.File.Copy(Application.StartupPath & "\Database\Comp" & CompId.ToString.Trim & ".mdb", StartupPath & "\Comp" & CompId.ToString.Trim & ".mdb")
                                    BackfileCreate = True
                                End If
                            End If
                            ' In this branch the id is added to arrBkpcomp without a Contains
                            ' check. Ht_View's keys are distinct, so each id is reached once.
                            If Not System.IO.File.Exists(StartupPath & "\Comp" & CompId.ToString.Trim & ".mdb(" & TmpYear.ToString & ")") Then
                                System.IO.File.Copy(Application.StartupPath & "\Database(" & TmpYear.ToString & ")\Comp" & CompId.ToString.Trim & ".mdb", StartupPath & "\Comp" & CompId.ToString.Trim & ".mdb(" & TmpYear.ToString & ")")
                                arrBkpcomp.Add(CompId.ToString.Trim)
                                BackfileCreate = True
                            End If
                        End If
                    End If
                End If

            Next

            WriteLog("BackFile : 0")
            ' Receives the list of companies that had at least one year database copied.
            WriteTextFileButton_AllComp(StartupPath, arrBkpcomp, Ht_View)

            WriteLog("Auto Backup...Multiuser Compress")
            If Directory.Exists(StartupPath) Then
                Application.DoEvents()
                ' The zip is written inside the folder being compressed.
                Glb_Functions.CompressFolder(StartupPath, StartupPath & "\Newzip.zip")
            End If
            ' If the folder vanished and no zip was made, ReadAllBytes throws and the outer Catch
            ' reports it.
            bytdr = System.IO.File.ReadAllBytes(StartupPath & "\Newzip.zip")
            Try
                ' Cleanup failure is logged but does not discard the already-read zip bytes.
                Directory.Delete(StartupPath, True)
            Catch ex As Exception
                WriteLog("BackFile : 1")
            End Try
            Return bytdr

        Catch ex As Exception
            ' The message is both logged and handed back through err. A Nothing result means
            ' failure.
            WriteLog("BackFile : 2 " & ex.Message)
            err = ex.Message
            Return Nothing
        End Try

    End Function

    ''' <summary>
    ''' Zips one company's databases into a temp folder with a Backup subfolder and returns the zip
    ''' bytes. With AllYr set it covers years 2012 to 2026. Otherwise it covers only CurrYear.
    ''' </summary>
    Public Function CreateBackup(ByVal CompId As String, ByRef err As String, ByVal AllYr As Boolean, ByVal CurrYear As String) As Byte()
        Dim ZipClass As New WebControlCS.ClsZip32
        Dim TmpPath As String
        TmpPath = System.IO.Path.GetTempPath()

        Dim StartupPath As String
        Dim TmpCompId As String
        ' The seconds added to the date, plus a GUID, give each call its own folder name.
        TmpCompId = System.DateTime.Now.ToString("ssddMMyyy") & Guid.NewGuid().ToString("N")

        StartupPath = TmpPath & TmpCompId
        err = ""

        Try

            ' Both values become parts of file paths, so they are checked before anything is read.
            If Not IsFileNamePart(CompId) Then
                Throw New ArgumentException("Invalid company id.", "CompId")
            End If
            If Not IsFileNamePart(CurrYear) Then
                Throw New ArgumentException("Invalid year.", "CurrYear")
            End If

            ' Both branches leave an empty folder with an empty Backup subfolder.
            If Directory.Exists(StartupPath) = False Then
                Directory.CreateDirectory(StartupPath)
                Directory.CreateDirectory(StartupPath & "\Backup")
            Else
                Directory.Delete(StartupPath, True)
                Directory.CreateDirectory(StartupPath)
                Directory.CreateDirectory(StartupPath & "\Backup")
            End If
            If AllYr Then
                ' Years without a Comp database in their Database(year) folder are skipped.
                For CurrntYr = 2012 To 2026

                    Dim tblUnit As New DataTable
                    Dim TmpYear As String = CurrntYr.ToString
                    Dim Filename As String = Application.StartupPath & "\Database(" & TmpYear.ToString & ")\Comp" & CompId & ".mdb"
                    If System.IO.File.Exists(Filename) = True Then
                        Dim conncomp As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;user id=admin;Jet OLEDB:Database Password=YOUR_DB_PASSWORD;Data Source=" & Application.StartupPath & "\Database(" & TmpYear.ToString & ")\Comp" & CompId & ".mdb")
                        Dim da As New OleDbDataAdapter("Select * From UnitMaster where DelFlag='0'", conncomp)
                        da.Fill(tblUnit)
                        For Each dr As DataRow In tblUnit.Rows
                            Dim Unitfn As String = ""
                            Unitfn = Application.StartupPath & "\Database(" & TmpYear.ToString & ")\Unit" & CompId & "_" & dr("Id") & ".mdb"
                            If System.IO.File.Exists(Unitfn) Then
                                System.IO.File.Copy(Application.StartupPath & "\Database(" & TmpYear.ToString & ")\Unit" & CompId & "_" & dr("Id") & ".mdb", StartupPath & "\Unit" & CompId & "_" & dr("Id") & ".mdb(" & TmpYear.ToString & ")")
                            End If
                        Next
                        ' Unlike CreateBackup_AllComp, the year copy is made without checking
                        ' whether the target exists, which is safe only because the folder starts
                        ' empty.
                        System.IO.File.Copy(Application.StartupPath & "\Database(" & TmpYear.ToString & ")\Comp" & CompId & ".mdb", StartupPath & "\Comp" & CompId & ".mdb(" & TmpYear.ToString & ")")
                    End If
                Next
            Else
                Dim tblUnit As New DataTable
                Dim TmpYear As String = CurrYear.ToString
                Dim Filename As String = Application.StartupPath & "\Database(" & TmpYear.ToString & ")\Comp" & CompId & ".mdb"
                If System.IO.File.Exists(Filename) = True Then
                    Dim conncomp As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;user id=admin;Jet OLEDB:Database Password=YOUR_DB_PASSWORD;Data Source=" & Application.StartupPath & "\Database(" & TmpYear.ToString & ")\Comp" & CompId & ".mdb")
                    Dim da As New OleDbDataAdapter("Select * From UnitMaster where DelFlag='0'", conncomp)
                    da.Fill(tblUnit)
                    For Each dr As DataRow In tblUnit.Rows
                        Dim Unitfn As String = ""
                        Unitfn = Application.StartupPath & "\Database(" & TmpYear.ToString & ")\Unit" & CompId & "_" & dr("Id") & ".mdb"
                        If System.IO.File.Exists(Unitfn) Then
                            System.IO.File.Copy(Application.StartupPath & "\Database(" & TmpYear.ToString & ")\Unit" & CompId & "_" & dr("Id") & ".mdb", StartupPath & "\Unit" & CompId & "_" & dr("Id") & ".mdb(" & CurrYear.ToString & ")")
                        End If
                    Next
                    System.IO.File.Copy(Application.StartupPath & "\Database(" & TmpYear.ToString & ")\Comp" & CompId & ".mdb", StartupPath & "\Comp" & CompId & ".mdb(" & CurrYear.ToString & ")")
                End If
            End If
            ' The yearless company database is copied unconditionally. If it is missing, the copy
            ' throws and the call returns Nothing with err set.
            System.IO.File.Copy(Application.StartupPath & "\Database\Comp" & CompId & ".mdb", StartupPath & "\Comp" & CompId & ".mdb")
            ' Optional per-company files are copied into the staged Backup subfolder when present.
            If System.IO.File.Exists(Application.StartupPath & "\Backup\Comp" & CompId & "\FT.dll") Then
                System.IO.File.Copy(Application.StartupPath & "\Backup\Comp" & CompId & "\FT.dll", StartupPath & "\Backup\FT.dll")
            End If
            If System.IO.File.Exists(Application.StartupPath & "\Backup\Comp" & CompId & "\Ntat.dll") Then
                System.IO.File.Copy(Application.StartupPath & "\Backup\Comp" & CompId & "\Ntat.dll", StartupPath & "\Backup\Ntat.dll")
            End If

            ' The text file from WriteTextFileButton is written into the staged folder before
            ' compressing, so it ends up in the zip.
            WriteTextFileButton(StartupPath, CompId)
            WriteLog("Auto Backup...Multiuser Compress")
            ' The zip is placed beside the folder, not inside it, so it cannot include itself.
            Dim ZipFile As String = StartupPath & ".zip"
            ' Both branches compress the same way; the application's own Backup folder is only
            ' created if missing.
            If Directory.Exists(Application.StartupPath & "\Backup") Then
                Glb_Functions.CompressFolder(StartupPath, ZipFile)
            Else
                Directory.CreateDirectory(Application.StartupPath & "\Backup")
                Glb_Functions.CompressFolder(StartupPath, ZipFile)
            End If

            ' The bytes are read before the zip is deleted, so only the returned array keeps the
            ' backup.
            Dim ZipBytes As Byte() = System.IO.File.ReadAllBytes(ZipFile)
            System.IO.File.Delete(ZipFile)
            Return ZipBytes
        Catch ex As Exception
            err = ex.Message
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Saves a single-year backup of one company as a .wxbrl file, in the application's Backup
    ''' folder or in the folder given as FileName. The result is True when the file is written and
    ''' False on any failure.
    ''' </summary>
    Public Function WriteToBackUpServer(ByVal CompId As String, ByVal CompName As String, ByVal CurrYear As String, ByVal Nature As String, ByVal FileName As String, Optional ByVal Impt As String = "")
        Try
            '===============Backup Server In Shared Folder=========================
            If Impt = "Import" Then
                If FileName = "" Then
                    FileName = Application.StartupPath & "\Backup\" & DateTime.Now.ToString("ddMMyyyy") & "_PriorToImport_" & CurrYear & "_" & CreatenameForBackupServer(CompName.Trim, "Backup", Nature) & CompId & ".wxbrl"
                Else
                    FileName = FileName & "\" & DateTime.Now.ToString("ddMMyyyy") & "_PriorToImport_" & CurrYear & "_" & CreatenameForBackupServer(CompName.Trim, "Backup", Nature) & CompId & ".wxbrl"
                End If
            ElseIf FileName = "" Then
                ' Without Impt, the year comes after the id: the same inputs give
                ' ddMMyyyy_Backup_ABC7_2023.wxbrl.
                FileName = Application.StartupPath & "\Backup\" & DateTime.Now.ToString("ddMMyyyy") & "_" & CreatenameForBackupServer(CompName.Trim, "Backup", Nature) & CompId & "_" & CurrYear & ".wxbrl"
            Else
                FileName = FileName & "\" & DateTime.Now.ToString("ddMMyyyy") & "_" & CreatenameForBackupServer(CompName.Trim, "Backup", Nature) & CompId & "_" & CurrYear & ".wxbrl"
            End If

            WriteLog("Auto Backup...Multiuser File " & FileName)
            ' AllYr is False, so only CurrYear is backed up. errorMessage is filled ByRef by
            ' CreateBackup.
            Dim FileSize As Byte() = CreateBackup(CompId, errorMessage, False, CurrYear)
            ' Success requires both a byte array and an empty error message. CreateBackup resets
            ' the message to "" on entry, so this check sees only this call's error.
            If Not FileSize Is Nothing And errorMessage.Trim = "" Then
                System.IO.File.WriteAllBytes(FileName, FileSize)
            Else
                WriteLog("WriteTo BackUp Server" & ControlChars.NewLine & errorMessage)
                Return False
            End If

            ' A leftover FlBkp1.zip in the Backup folder is removed after a successful write.
            If File.Exists(Application.StartupPath & "\Backup\FlBkp1.zip") Then
                File.Delete(Application.StartupPath & "\Backup\FlBkp1.zip")
            End If
            Return True
        Catch ex As Exception
            WriteLog("WriteTo BackUp Server" & ControlChars.NewLine & ex.Message)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' True when Value is Nothing or contains no character that is invalid in a file name,
    ''' including path separators. A value that passes can therefore be only one segment of a path.
    ''' </summary>
    Private Shared Function IsFileNamePart(ByVal Value As String) As Boolean
        Return Value Is Nothing OrElse Value.IndexOfAny(System.IO.Path.GetInvalidFileNameChars()) < 0
    End Function

    ''' <summary>
    ''' Builds a short label from a company name, prefixed with BsorIs and an underscore.
    ''' "_Consolidated" is appended unless Nature is "standalone" in any case.
    ''' </summary>
    Public Function CreatenameForBackupServer(ByVal Nme1 As String, Optional ByVal BsorIs As String = "Backup", Optional ByVal Nature As String = "") As String
        Dim shortName As String
        Try
            ' Split on single spaces always yields at least one element, and a name with no space
            ' gives exactly one.
            Dim NmeSpit() As String = Nme1.Split(" "c)
            If NmeSpit.Length = 1 Then

                shortName = BsorIs & "_" & NmeSpit(0).ToString.Trim

            ElseIf NmeSpit.Length > 1 Then
                shortName = BsorIs & "_" & NmeSpit(0).ToString.Trim
                ' Later words are appended only while the prefix and first word are under 8
                ' characters. With "Backup_" (7 characters) this happens only when the first word
                ' is empty.
                If shortName.Length < 8 Then
                    For Each Nme As String In NmeSpit
                        ' Any word equal to the first is skipped, not just the first position. "A
                        ' B A" with prefix "Is" gives "Is_A B".
                        If Nme <> NmeSpit(0) Then
                            shortName = shortName & " " & Nme.ToString.Trim
                        End If
                    Next
                End If
                ' A multi-word result is cut to 12 characters, e.g. "Is_AB CD EFGH" becomes "Is_AB
                ' CD EFG".
                If shortName.Contains(" ") And shortName.Length > 12 Then
                    shortName = shortName.Substring(0, 12)
                End If
            Else
                shortName = BsorIs
            End If
        Catch ex As Exception
            ' A Nothing name makes Split throw, and the label falls back to the prefix alone.
            shortName = BsorIs
            WriteLog("Auto Backup...CreatenameForBackupServer " & ex.Message)
        End Try

        ' "ABC Ltd" with Nature "" gives "Backup_ABC_Consolidated". With "Standalone" the result
        ' stays "Backup_ABC".
        If Nature.ToLower <> "standalone" Then
            If shortName.Length > 15 Then
                ' Labels over 15 characters that already end in the 13-character "_Consolidated"
                ' are left as they are, so the suffix is never doubled.
                If shortName.Substring(shortName.Length - 13) <> "_Consolidated" Then
                    shortName = shortName & "_Consolidated"
                End If
            Else
                shortName = shortName & "_Consolidated"
            End If
        End If
        Return shortName
    End Function

End Class
