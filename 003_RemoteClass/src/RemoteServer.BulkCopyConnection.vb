Imports System.Data.SqlClient
Imports System.Data.OleDb
Imports System.IO
Imports System.Windows.Forms
Imports RegistrationCommn.Common
Imports WebControlCS

Partial Public Class RemoteServer
    Inherits MarshalByRefObject
    Implements IDisposable
    ''' <summary>
    ''' Each yearly backup Temp\Comp&lt;OrgCode&gt;.mdb(&lt;year&gt;) is copied to
    ''' Database(&lt;year&gt;)\Comp&lt;NewOrgCode&gt;.mdb, and the year suffix moves from the
    ''' extension to the folder name. For OrgCode 5 and NewOrgCode 9, Temp\Comp5.mdb(2019) becomes
    ''' Database(2019)\Comp9.mdb. A missing backup is skipped. Existing targets are overwritten.
    ''' Target folders are not created here, so they must already exist.
    ''' </summary>
    Private Function CopyMdb_BulkRestore(ByVal OrgCode As Integer, ByVal NewOrgCode As Integer) As Boolean
        Try

            Dim BakPath As String = Application.StartupPath & "\Temp\"
            If File.Exists(BakPath & "Comp" & OrgCode & ".mdb") Then
                ' The plain .mdb backup goes to the Database folder, which has no year in its
                ' name.
                fso.CopyFile(BakPath & "Comp" & OrgCode & ".mdb", Application.StartupPath & "\Database\Comp" & NewOrgCode & ".mdb", True)
            End If

            If File.Exists(BakPath & "Comp" & OrgCode & ".mdb(2012)") Then
                fso.CopyFile(BakPath & "Comp" & OrgCode & ".mdb(2012)", Application.StartupPath & "\Database(2012)\Comp" & NewOrgCode & ".mdb", True)
            End If

            If File.Exists(BakPath & "Comp" & OrgCode & ".mdb(2013)") Then
                fso.CopyFile(BakPath & "Comp" & OrgCode & ".mdb(2013)", Application.StartupPath & "\Database(2013)\Comp" & NewOrgCode & ".mdb", True)
            End If
            If File.Exists(BakPath & "Comp" & OrgCode & ".mdb(2014)") Then
                fso.CopyFile(BakPath & "Comp" & OrgCode & ".mdb(2014)", Application.StartupPath & "\Database(2014)\Comp" & NewOrgCode & ".mdb", True)
            End If

            If File.Exists(BakPath & "Comp" & OrgCode & ".mdb(2015)") Then
                fso.CopyFile(BakPath & "Comp" & OrgCode & ".mdb(2015)", Application.StartupPath & "\Database(2015)\Comp" & NewOrgCode & ".mdb", True)
            End If

            If File.Exists(BakPath & "Comp" & OrgCode & ".mdb(2016)") Then
                fso.CopyFile(BakPath & "Comp" & OrgCode & ".mdb(2016)", Application.StartupPath & "\Database(2016)\Comp" & NewOrgCode & ".mdb", True)
            End If

            If File.Exists(BakPath & "Comp" & OrgCode & ".mdb(2017)") Then
                fso.CopyFile(BakPath & "Comp" & OrgCode & ".mdb(2017)", Application.StartupPath & "\Database(2017)\Comp" & NewOrgCode & ".mdb", True)
            End If

            If File.Exists(BakPath & "Comp" & OrgCode & ".mdb(2018)") Then
                fso.CopyFile(BakPath & "Comp" & OrgCode & ".mdb(2018)", Application.StartupPath & "\Database(2018)\Comp" & NewOrgCode & ".mdb", True)
            End If

            If File.Exists(BakPath & "Comp" & OrgCode & ".mdb(2019)") Then
                fso.CopyFile(BakPath & "Comp" & OrgCode & ".mdb(2019)", Application.StartupPath & "\Database(2019)\Comp" & NewOrgCode & ".mdb", True)
            End If

            If File.Exists(BakPath & "Comp" & OrgCode & ".mdb(2020)") Then
                fso.CopyFile(BakPath & "Comp" & OrgCode & ".mdb(2020)", Application.StartupPath & "\Database(2020)\Comp" & NewOrgCode & ".mdb", True)
            End If


            If File.Exists(BakPath & "Comp" & OrgCode & ".mdb(2021)") Then
                fso.CopyFile(BakPath & "Comp" & OrgCode & ".mdb(2021)", Application.StartupPath & "\Database(2021)\Comp" & NewOrgCode & ".mdb", True)
            End If


            If File.Exists(BakPath & "Comp" & OrgCode & ".mdb(2022)") Then
                fso.CopyFile(BakPath & "Comp" & OrgCode & ".mdb(2022)", Application.StartupPath & "\Database(2022)\Comp" & NewOrgCode & ".mdb", True)
            End If
            If File.Exists(BakPath & "Comp" & OrgCode & ".mdb(2023)") Then
                fso.CopyFile(BakPath & "Comp" & OrgCode & ".mdb(2023)", Application.StartupPath & "\Database(2023)\Comp" & NewOrgCode & ".mdb", True)
            End If

            If File.Exists(BakPath & "Comp" & OrgCode & ".mdb(2024)") Then
                fso.CopyFile(BakPath & "Comp" & OrgCode & ".mdb(2024)", Application.StartupPath & "\Database(2024)\Comp" & NewOrgCode & ".mdb", True)
            End If
            If File.Exists(BakPath & "Comp" & OrgCode & ".mdb(2025)") Then
                fso.CopyFile(BakPath & "Comp" & OrgCode & ".mdb(2025)", Application.StartupPath & "\Database(2025)\Comp" & NewOrgCode & ".mdb", True)
            End If

            If File.Exists(BakPath & "Comp" & OrgCode & ".mdb(2026)") Then
                fso.CopyFile(BakPath & "Comp" & OrgCode & ".mdb(2026)", Application.StartupPath & "\Database(2026)\Comp" & NewOrgCode & ".mdb", True)
            End If

            ' True means no copy threw, even if no backup file existed. Any exception returns
            ' False, and copies already made before it stay in place.
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function
    ''' <summary>
    ''' With no argument, every connection in ht_Con is closed. With a key, only that connection is
    ''' closed. Entries stay in ht_Con either way, so executeScalarNew can reopen them later.
    ''' </summary>
    Public Sub CloseConnections(Optional ByVal constr As String = "")

        Try
            Dim con As OleDbConnection
            If constr = "" Then
                For Each con In ht_Con.Values
                    Try
                        ' A close that fails is swallowed so the loop can go on to the remaining
                        ' connections.
                        con.Close()
                    Catch ex As Exception
                    End Try
                    ' This clears only the loop variable. The connection object stays in ht_Con.
                    con = Nothing
                Next

            Else
                con = CType(ht_Con(constr), OleDbConnection)
                ' The null check skips a key that has no registered connection.
                If con IsNot Nothing Then
                    Try
                        con.Close()
                    Catch ex As Exception
                    End Try
                End If

            End If
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Copies FT.dll and Ntat.dll from Temp\Backup into Backup\Comp&lt;NewOrgCode&gt;. Each file is
    ''' copied only if present and overwrites any existing copy. err is written only on failure, so
    ''' on success it keeps the caller's value.
    ''' </summary>
    Private Function copyBackupFile(ByVal OrgCode As Integer, ByVal NewOrgCode As Integer, Optional ByRef err As String = "") As Boolean
        Try

            If File.Exists(Application.StartupPath & "\Temp\Backup\FT.dll") Then
                ' CreateDirectory does nothing when the folder already exists, so this call needs
                ' no existence test.
                Directory.CreateDirectory(Application.StartupPath & "\Backup\Comp" & NewOrgCode)
                File.Copy(Application.StartupPath & "\Temp\Backup\FT.dll", Application.StartupPath & "\Backup\Comp" & NewOrgCode & "\FT.dll", True)
            End If
            If File.Exists(Application.StartupPath & "\Temp\Backup\Ntat.dll") Then
                If Not Directory.Exists(Application.StartupPath & "\Backup\Comp" & NewOrgCode) Then
                    Directory.CreateDirectory(Application.StartupPath & "\Backup\Comp" & NewOrgCode)

                End If
                File.Copy(Application.StartupPath & "\Temp\Backup\Ntat.dll", Application.StartupPath & "\Backup\Comp" & NewOrgCode & "\Ntat.dll", True)
            End If
            Return True
        Catch ex As Exception
            err = ex.Message
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Returns one more than the highest CompanyID in Organisation. For example, a max of 7 gives
    ''' 8. An empty table, a null max, or a max of 0 or below gives 1. Query errors are rethrown to
    ''' the caller.
    ''' </summary>
    Private Function GetMaxID() As Integer
        Dim OrgCode As Integer = 1
        Dim obj As New RemoteServer
        Try
            Dim strerr As String = ""
            ' strerr receives the normalised connection string, which executeScalarNew then uses
            ' as the ht_Con key.
            obj.InitialiseConn(strerr, "Provider=Microsoft.Jet.OLEDB.4.0;user id=admin;Jet OLEDB:Database Password=DB_PASSWORD_PLACEHOLDER;Data Source=" & Application.StartupPath & "\Database\WCORG.mdb", Application.StartupPath)
            Dim maxObj As Object = obj.executeScalarNew(strerr, "SELECT MAX(CompanyID) FROM Organisation", errorMessage)
            If errorMessage <> "" Then Throw New Exception(errorMessage)
            Dim chkOrgCode As Integer = If(maxObj Is Nothing OrElse IsDBNull(maxObj), 0, CInt(maxObj))
            If chkOrgCode > 0 Then OrgCode = CInt(Val(chkOrgCode) + 1)

        Catch ex As Exception
            Throw
        Finally
        End Try
        Return OrgCode
    End Function

    ''' <summary>
    ''' The path is resolved to a full path before the prefix test, so ".." segments cannot lead
    ''' outside the startup folder. A file that does not exist still returns True with errMsg empty.
    ''' </summary>
    Public Function DeleteFile(ByVal FilePath As String, ByRef errMsg As String) As Boolean
        errMsg = ""
        Try
            Dim fullPath As String = Path.GetFullPath(FilePath)
            ' The trailing separator stops a sibling folder that shares the prefix from passing
            ' the test. For example, with base C:\App\, C:\App2\x.mdb fails.
            Dim basePath As String = Path.GetFullPath(Application.StartupPath).TrimEnd(Path.DirectorySeparatorChar, Path.AltDirectorySeparatorChar) & Path.DirectorySeparatorChar
            If Not fullPath.StartsWith(basePath, StringComparison.OrdinalIgnoreCase) Then
                Throw New UnauthorizedAccessException("Access to the path '" & FilePath & "' is denied.")
            End If
            ' The same startup path is passed on both sides, so CheckIfExists applies no
            ' replacement to fullPath here.
            If CheckIfExists(Application.StartupPath, fullPath, errMsg) Then
                File.Delete(fullPath)
            End If
            Return True
        Catch ex As Exception
            errMsg = ex.Message
            Return False
        End Try
    End Function

    Public Function CheckIfExists(ByVal AppStartupPath As String, ByVal FilePath As String, ByRef errMsg As String) As Boolean
        errMsg = ""
        Try
            ' An AppStartupPath from another machine is swapped for this server's startup folder
            ' before the existence test. For example, D:\Client\Temp\a.mdb with AppStartupPath
            ' D:\Client becomes <local startup>\Temp\a.mdb.
            If File.Exists(FilePath.Replace(AppStartupPath, Application.StartupPath)) Then Return True Else Return False
        Catch ex As Exception
            errMsg = ex.Message
            Return False
        End Try
    End Function
    Public Sub New()
    End Sub

    ''' <summary>
    ''' Looks for Database(&lt;Pyear&gt;)\&lt;Comp&gt;.mdb. For example, 2020 and "Comp9" give
    ''' Database(2020)\Comp9.mdb. Errors are logged and the result is False.
    ''' </summary>
    Public Function CheckFileExist(ByRef Pyear As Integer, ByRef Comp As String) As Boolean
        Try
            If File.Exists(Application.StartupPath & "\Database(" & Pyear & ")\" & Comp & ".mdb") Then
                Return True
            End If
        Catch ex As Exception
            WriteLog("Check File Exist : " & ex.Message)
        End Try
        Return False

    End Function

    ''' <summary>
    ''' The whole connection string is lower-cased, and the caller's startup path is replaced with
    ''' this server's. The result is both returned in NewConstr and used as the ht_Con key. An
    ''' existing key is reused, so each normalised string maps to one connection. A blank ConString
    ''' leaves NewConstr unchanged.
    ''' </summary>
    Public Sub InitialiseConn(ByRef NewConstr As String, ByVal ConString As String, ByVal ApplicationStartupPath As String, Optional ByVal DefTax As Integer = 0)
        If NullCheckString(ConString).Trim <> "" Then
            ConString = ConString.ToLower.Replace(ApplicationStartupPath.ToLower, Application.StartupPath.ToLower)
            NewConstr = ConString
            If ht_Con.Item(ConString) Is Nothing Then
                Dim newcon As OleDbConnection = New OleDbConnection(ConString)
                ht_Con.Add(ConString, newcon)
            End If
        End If
    End Sub
    ''' <summary>
    ''' A key missing from ht_Con returns 0 with msg "NoConnectionAvailable". A query failure
    ''' returns Nothing with the exception message. The shared connection is opened if needed and
    ''' left open after the query.
    ''' </summary>
    Public Function executeScalarNew(ByVal NewConstr As String, ByVal strSql As String, ByRef msg As String, Optional ByVal _cmd() As Byte = Nothing) As Object
        Dim con As OleDbConnection = Nothing
        ' The key used for the lookup is the value MakeQueryForComp returns for this key and
        ' query, not the key as passed in.
        NewConstr = MakeQueryForComp(NewConstr, strSql)
        If ht_Con.Item(NewConstr) IsNot Nothing Then
            con = CType(ht_Con.Item(NewConstr), OleDbConnection)
        Else
            msg = "NoConnectionAvailable"
            Return 0
        End If
        msg = ""
        Dim cmd As New OleDbCommand("", con)
        If _cmd IsNot Nothing Then
            ' The decoded list holds four parallel lists: names, values, OleDb types and sizes.
            ' The items at the same index form one parameter.
            Dim arrList As ArrayList = ConvertinByte.GetByteArrList(_cmd)
            Dim pName As String = ""
            Dim pValue As Object
            Dim pType As OleDbType
            Dim pSize As Integer
            Dim cnt As Integer = 0
            For Each pName In CType(arrList(0), ArrayList)
                pValue = CType(arrList(1), ArrayList).Item(cnt)
                pType = CType(CType(arrList(2), ArrayList).Item(cnt), OleDbType)
                pSize = CInt(CType(arrList(3), ArrayList).Item(cnt))
                cmd.Parameters.Add(pName, pType, pSize)
                cmd.Parameters(pName).Value = pValue
                cnt += 1
            Next
        End If
        Try
            If con.State <> ConnectionState.Open Then con.Open()
            cmd.CommandType = CommandType.Text
            cmd.CommandText = strSql
            Return cmd.ExecuteScalar
        Catch ex As Exception
            msg = ex.Message
            Return Nothing
        End Try
    End Function
    ''' <summary>
    ''' Creates Database(&lt;yyear&gt;) if needed and copies Template(&lt;yyear&gt;).mdb there as
    ''' &lt;Global_Comp&gt;.mdb, overwriting any existing file. There is no handler, so a missing
    ''' template throws to the caller.
    ''' </summary>
    Private Sub CopyComp(ByVal Global_Comp As String, ByVal yyear As String)

        Dim StrSource As String = ""
        Dim obj As New RemoteServer
        StrSource = Application.StartupPath & "\Database(" & yyear.ToString & ")\"
        If Not Directory.Exists(StrSource) Then
            Directory.CreateDirectory(StrSource)
        End If
        File.Copy(Application.StartupPath & "\Database\Template(" & yyear & ").mdb", StrSource & Global_Comp & ".mdb", True)
    End Sub
End Class
