Imports System.IO
Imports RemoteClass
Imports WebControlCS
Imports Xunit

''' <summary>
''' Each test first calls RanInServerFolder. In the test run it returns True only after the same
''' method has passed in a child process, so the code after that guard runs only in the child, under
''' its own StartupPath.
''' </summary>
Public Class CompanyFilesTests
    Inherits ServerFolder

    ''' <summary>
    ''' Sets up everything the server looks up for one company: Database\Comp&lt;id&gt;.mdb, a
    ''' Database(2015) copy whose CompanyMas row holds the id and name, and a matching Organisation
    ''' row in WCORG.mdb. The name is placed inside single quotes in the SQL.
    ''' </summary>
    Private Sub MakeCompany(ByVal id As Integer, ByVal name As String)
        MakeDb("Database\Comp" & id & ".mdb", "Template")
        MakeDb("Database(2015)\Comp" & id & ".mdb", "Template", "Insert into CompanyMas (Id, Flag_C1) values (" & id & ", '" & name & "')")
        Dim msg As String = ""
        Server.ExecuteNonQueryNew(Connect("Database\WCORG.mdb"), "Insert into Organisation (CompanyID, CompanyName, Del_Flag) values (" & id & ", '" & name & "', 0)", msg)
    End Sub

    ''' <summary>
    ''' Rows come ordered by CompanyID, so Rows(0) is the lowest id and Rows(1) the next one. The
    ''' restore assertions depend on that order.
    ''' </summary>
    Private Function Companies() As DataTable
        Return Query("Database\WCORG.mdb", "Select CompanyID, CompanyName from Organisation order by CompanyID")
    End Function

    <Fact>
    Public Sub BackupToWxbrl_RestoresAsANewCompany()
        If RanInServerFolder() Then Return
        MakeDb("Database\WCORG.mdb", "WCORG")
        MakeCompany(1, "Acme Ltd")
        XBRL.MaxCompaniesAllowed = 0
        Dim err As String = "", name As String = ""
        Dim wxbrl As String = Path.Combine(Path.GetTempPath(), "Acme_2015.wxbrl")
        ' The 2015 backup of company "1" is written to a .wxbrl file and read back, so the restore
        ' receives the bytes a saved file would give.
        File.WriteAllBytes(wxbrl, Server.CreateBackup("1", err, False, "2015"))
        Assert.Equal("", err)

        ' Company 1 still exists here, so the restore adds a second company. Its Organisation name
        ' gains " [2]", Comp2.mdb for 2015 keeps the original CompanyMas name, and name reports
        ' the name held in the backup.
        Assert.True(Server.RestoreComp(File.ReadAllBytes(wxbrl), name, err, False))

        Assert.Equal("Acme Ltd", name)
        Assert.Equal("Acme Ltd [2]", CStr(Companies().Rows(1)("CompanyName")))
        Assert.Equal("Acme Ltd", CStr(Query("Database(2015)\Comp2.mdb", "Select Flag_C1 from CompanyMas").Rows(0)(0)))
    End Sub

    <Fact>
    Public Sub DeletedCompany_ComesBackFromItsBackup()
        If RanInServerFolder() Then Return
        MakeDb("Database\WCORG.mdb", "WCORG")
        MakeCompany(1, "Acme Ltd")
        XBRL.MaxCompaniesAllowed = 0
        Dim err As String = "", name As String = "", msg As String = ""
        Dim backup() As Byte = Server.CreateBackup("1", err, False, "2015")
        Dim id As New ArrayList From {New ArrayList From {"@Id"}, New ArrayList From {1}, New ArrayList From {OleDbType.Integer}, New ArrayList From {0}}
        Server.ExecuteNonQueryNew(Connect("Database\WCORG.mdb"), "Delete from Organisation where CompanyID=?", msg, ConvertinByte.GetArrListByte(id))
        ' All connections are closed before the .mdb files are deleted, so no open connection
        ' still holds them.
        Server.CloseConnections()
        Assert.True(Server.DeleteFile(Root & "\Database(2015)\Comp1.mdb", msg))
        Assert.True(Server.DeleteFile(Root & "\Database\Comp1.mdb", msg))
        Assert.Equal(0, Companies().Rows.Count)

        ' With the Organisation row and both files gone, the restore brings the company back under
        ' id 1 and recreates its 2015 file.
        Assert.True(Server.RestoreComp(backup, name, err))

        Assert.Equal("Acme Ltd", CStr(Companies().Rows(0)("CompanyName")))
        Assert.Equal(1, CInt(Companies().Rows(0)("CompanyID")))
        Assert.True(File.Exists(Root & "\Database(2015)\Comp1.mdb"))
    End Sub

    <Fact>
    Public Sub CheckIfCanCreate_HoldsTheFiveCompanyLimit()
        If RanInServerFolder() Then Return
        MakeDb("Database\WCORG.mdb", "WCORG")
        ' With a limit of 5, four companies still leave room. The fifth reaches the limit, so
        ' CheckIfCanCreate turns False and restoring a backup as a new company is refused, which
        ' leaves the count at 5.
        XBRL.MaxCompaniesAllowed = 5
        For id As Integer = 1 To 4
            MakeCompany(id, "Company " & id)
        Next
        Assert.True(Server.CheckIfCanCreate())

        MakeCompany(5, "Company 5")

        Assert.False(Server.CheckIfCanCreate())
        Dim name As String = "", err As String = ""
        Assert.False(Server.RestoreComp(Server.CreateBackup("5", err, False, "2015"), name, err))
        Assert.Equal(5, Companies().Rows.Count)
    End Sub

    <Fact>
    Public Sub CopyFile_RefusesAPathOutsideTheServerFolder()
        If RanInServerFolder() Then Return
        MakeDb("Database\WCORG.mdb", "WCORG")
        Dim err As String = ""
        ' ClientPath\..\WCORG.mdb climbs above the client folder, so the copy is refused with an
        ' error containing "denied". A target under Database succeeds, and the file appears under
        ' Root, which shows client paths map onto StartupPath.
        Assert.False(Server.CopyFile(ClientPath, ClientPath, ClientPath & "\Database\WCORG.mdb", ClientPath & "\..\WCORG.mdb", err))
        Assert.Contains("denied", err)
        Assert.True(Server.CopyFile(ClientPath, ClientPath, ClientPath & "\Database\WCORG.mdb", ClientPath & "\Database\WCORG2.mdb", err))
        Assert.True(File.Exists(Root & "\Database\WCORG2.mdb"))
    End Sub
End Class
