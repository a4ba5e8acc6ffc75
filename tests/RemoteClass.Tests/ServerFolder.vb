Imports System.IO
Imports System.Reflection
Imports System.Runtime.CompilerServices
Imports System.Windows.Forms
Imports RemoteClass

<Assembly: Xunit.CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' RemoteServer keeps its files under Application.StartupPath, which Mono takes from the program's own path: in a
''' test run, the shared test host's folder. So each test runs its body in a child process started from a copy of
''' the test folder in a fresh temporary folder (with TMPDIR inside it as well); that folder is the server's
''' StartupPath, the test makes its databases there through 003's own calls (SchemaFiles, from the schema SQL shipped
''' with 003) and the whole folder is deleted when the child ends.
''' </summary>
Public MustInherit Class ServerFolder
    Implements IDisposable

    Protected Const ClientPath As String = "C:\BSXBRL"
    Protected ReadOnly Root As String = Application.StartupPath
    Protected ReadOnly Server As New RemoteServer()
    Private Shared inChild As Boolean

    ''' <summary>The child: runs one test method, then reports its failure by the exit code.</summary>
    Public Shared Function Main(ByVal args() As String) As Integer
        inChild = True
        Dim test As ServerFolder = CType(Activator.CreateInstance(GetType(ServerFolder).Assembly.GetType(args(0))), ServerFolder)
        Try
            test.GetType().GetMethod(args(1)).Invoke(test, Nothing)
            Return 0
        Catch ex As TargetInvocationException
            Console.Error.WriteLine(ex.InnerException.ToString())
            Return 1
        Finally
            test.Dispose()
        End Try
    End Function

    ''' <summary>In the test run: runs the calling test in a child whose StartupPath is a new temporary folder,
    ''' checks it passed and returns True. In the child: returns False, so the test's body runs.</summary>
    Protected Function RanInServerFolder(<CallerMemberName> Optional ByVal method As String = "") As Boolean
        If inChild Then Return False
        Dim here As String = Path.GetDirectoryName(New Uri(GetType(ServerFolder).Assembly.CodeBase).LocalPath)
        Dim folder As String = Path.Combine(Path.GetTempPath(), "rs-test-" & Guid.NewGuid().ToString("N"))
        Try
            Directory.CreateDirectory(Path.Combine(folder, "tmp"))
            Directory.CreateDirectory(Path.Combine(folder, "Schema"))
            For Each f In Directory.GetFiles(here).Concat(Directory.GetFiles(Path.Combine(here, "Schema")))
                File.Copy(f, Path.Combine(folder, f.Substring(here.Length + 1)))
            Next
            Dim start As New ProcessStartInfo("mono", """" & Path.Combine(folder, "RemoteClass.Tests.exe") & """ " & Me.GetType().FullName & " " & method)
            start.UseShellExecute = False
            start.RedirectStandardError = True
            start.EnvironmentVariables("TMPDIR") = Path.Combine(folder, "tmp")
            start.EnvironmentVariables("MONO_IOMAP") = "all"
            Using child As Process = Process.Start(start)
                Dim errors = child.StandardError.ReadToEndAsync()
                If Not child.WaitForExit(120000) Then child.Kill() : Throw New TimeoutException(method & " did not finish (a message box?)")
                Xunit.Assert.True(child.ExitCode = 0, errors.Result)
            End Using
        Finally
            Directory.Delete(folder, True)
        End Try
        Return True
    End Function

    ''' <summary>A client's connection string, as 004 sends it, for a file under the client's install folder.</summary>
    Protected Shared Function ClientCon(ByVal relPath As String) As String
        Return "Provider=Microsoft.Jet.OLEDB.4.0;user id=admin;Jet OLEDB:Database Password=pw;Data Source=" & ClientPath & "\" & relPath
    End Function

    ''' <summary>Registers the client's connection the way 004 does and returns the key the server hands back.</summary>
    Protected Function Connect(ByVal relPath As String) As String
        Dim key As String = ""
        Server.InitialiseConn(key, ClientCon(relPath), ClientPath, 0)
        Return key
    End Function

    ''' <summary>Makes StartupPath\relPath from a schema file (WCORG, Template, Default) as the server's setup does, then runs the extra SQL.</summary>
    Protected Function MakeDb(ByVal relPath As String, ByVal schema As String, ByVal ParamArray extraSql() As String) As String
        Dim full As String = Root & "\" & relPath
        Directory.CreateDirectory(Path.GetDirectoryName(full))
        SchemaFiles.MakeDatabase(schema & ".sql", full)
        Dim key As String = Connect(relPath)
        For Each stmt In extraSql
            Dim msg As String = ""
            Server.ExecuteNonQueryNew(key, stmt, msg)
            If msg <> "" Then Throw New InvalidOperationException(msg & ": " & stmt)
        Next
        Server.CloseConnections(key)
        Return full
    End Function

    Protected Function Query(ByVal relPath As String, ByVal sql As String) As DataTable
        Dim dt As DataTable = Nothing, msg As String = ""
        Server.GetDataTable(Connect(relPath), sql, msg, dt)
        If msg <> "" Then Throw New InvalidOperationException(msg)
        Return dt
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        Server.CloseConnections()
    End Sub
End Class
