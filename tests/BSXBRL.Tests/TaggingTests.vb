Imports System.Windows.Forms
Imports System.IO
Imports BSXBRL
Imports Xunit

' Windows Forms under Mono must not be driven from two test threads at once.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>Financial and notes tagging (issue 12): the notes-tagging window saves an element's note text.</summary>
Public Class TaggingTests
    ''' <summary>A company database holding one element with its note, and the program's connection to it.</summary>
    Private Shared Function NotesDatabase() As String
        Dim path As String = IO.Path.Combine(IO.Path.GetTempPath(), "c1notes" & Guid.NewGuid().ToString("N") & ".mdb")
        Dim conStr As String = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & path
        File.WriteAllBytes(path, New Byte() {}) ' an empty file is an empty database to the Jet stand-in
        Using con As New OleDbConnection(conStr)
            con.Open()
            For Each sql As String In {"CREATE TABLE Elements_Master (ElementName TEXT(100), Data MEMO)",
                                       "CREATE TABLE Element_History (ElementName TEXT(100), Data MEMO)",
                                       "INSERT INTO Elements_Master VALUES ('RevenueNote', 'old text')",
                                       "INSERT INTO Elements_Master VALUES ('CashNote', 'cash text')"}
                Call New OleDbCommand(sql, con).ExecuteNonQuery()
            Next
        End Using
        ' The window reaches its database through the connection the program keeps in AppSettings.ReportSubtitle.
        Dim key As String = ""
        Call New RemoteClass.RemoteServer().InitialiseConn(key, conStr, Application.StartupPath)
        GetType(frm_NotesTagging).Assembly.GetType("App.AppSettings").GetField("ReportSubtitle").SetValue(Nothing, key)
        Return conStr
    End Function

    Private Shared Function Scalar(conStr As String, sql As String) As Object
        Using con As New OleDbConnection(conStr)
            con.Open()
            Return New OleDbCommand(sql, con).ExecuteScalar()
        End Using
    End Function

    <Fact>
    Public Sub SaveDataStoresTheNoteAndKeepsItsHistory()
        Dim conStr As String = NotesDatabase()
        Using f As New frm_NotesTagging()
            Assert.True(f.SaveData("RevenueNote", "<p>Revenue from operations</p>"))
        End Using
        Call New RemoteClass.RemoteServer().CloseConnections(conStr)
        Assert.Equal("<p>Revenue from operations</p>", Scalar(conStr, "SELECT Data FROM Elements_Master WHERE ElementName = 'RevenueNote'"))
        Assert.Equal("cash text", Scalar(conStr, "SELECT Data FROM Elements_Master WHERE ElementName = 'CashNote'"))
        Assert.Equal("<p>Revenue from operations</p>", Scalar(conStr, "SELECT Data FROM Element_History WHERE ElementName = 'RevenueNote'"))
    End Sub
End Class
