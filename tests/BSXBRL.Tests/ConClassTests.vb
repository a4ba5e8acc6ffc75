Imports System.IO
Imports BSXBRL
Imports Xunit

''' <summary>ConClass, 004's own connection wrapper, over the Jet stand-in.</summary>
Public Class ConClassTests
    <Fact>
    Public Sub RowWrittenInATransactionIsGoneAfterRollBackAndKeptAfterCommit()
        ' A private folder per run; the Finally deletes it with everything inside.
        Dim dir As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(dir)
        ' The trailing separator matters because ConClass is given the folder and the file name
        ' separately.
        Dim folder As String = dir & Path.DirectorySeparatorChar
        Dim mdb As String = folder & "Comp1.mdb"
        File.WriteAllBytes(mdb, New Byte() {})
        Try
            Assert.True(ConClass.CreateAccessConnection(folder, "", "", "Comp1.mdb"))
            Dim db As New ConClass("Comp1.mdb", folder)
            Assert.True(db.Open())
            db.ExecuteNonQuery(New OleDbCommand("CREATE TABLE Notes (Id AUTOINCREMENT, Txt TEXT(50))"))
            ' The first pass rolls back and the second commits. Because the rolled-back row leaves
            ' nothing, the count after the commit is 1, not 2.
            For Each keep As Boolean In {False, True}
                Assert.True(db.BeginTransaction())
                Dim cmd As New OleDbCommand("INSERT INTO Notes (Txt) VALUES (?)")
                ' The command uses the positional "?" placeholder; OleDb binds parameters by
                ' order, so the name "@Txt" is not matched against the SQL.
                db.AddParameter(cmd, "@Txt", "draft", OleDbType.VarChar)
                Assert.Equal(1, db.ExecuteNonQuery(cmd))
                Assert.True(If(keep, db.Commit(), db.RollBack()))
                Assert.Equal(If(keep, 1, 0), CInt(db.ExecuteScalar(New OleDbCommand("SELECT COUNT(*) FROM Notes"))))
            Next
            db.Close()
        Finally
            Directory.Delete(dir, True)
        End Try
    End Sub
End Class
