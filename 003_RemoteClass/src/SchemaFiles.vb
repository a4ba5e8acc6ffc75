''' <summary>
''' Makes the databases the installer used to ship (WCORG.mdb, Template(yyyy).mdb, Default*.mdb) from the schema SQL
''' in Schema\ beside the program (WCORG.sql, Template.sql, Default.sql).
''' </summary>
Public Module SchemaFiles

    ''' <summary>
    ''' Makes mdbPath from the statements of Schema\schemaName (";" ends each, "--" starts a comment line); a file that
    ''' is already there is kept. For example MakeDatabase("Template.sql", StartupPath & "\Database\Template(2017).mdb").
    ''' </summary>
    Public Sub MakeDatabase(ByVal schemaName As String, ByVal mdbPath As String)
        If System.IO.File.Exists(mdbPath) Then Return
        Dim lines As New List(Of String)
        For Each line As String In System.IO.File.ReadAllLines(Application.StartupPath & "\Schema\" & schemaName)
            If Not line.TrimStart().StartsWith("--") Then lines.Add(line)
        Next
        ' An empty file is an empty database to the Jet stand-in (SQLite); the statements make its tables.
        System.IO.File.WriteAllBytes(mdbPath, New Byte() {})
        Using con As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & mdbPath)
            con.Open()
            For Each statement As String In String.Join(vbLf, lines).Split(";"c)
                If statement.Trim() <> "" Then
                    Using cmd As New OleDbCommand(statement, con)
                        cmd.ExecuteNonQuery()
                    End Using
                End If
            Next
        End Using
    End Sub

End Module
