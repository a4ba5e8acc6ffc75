' Part of the stand-in for the Jet OLE DB provider: turns the Jet SQL the suite sends into SQLite SQL and runs the
' statements SQLite has no single form for (SELECT … INTO another file, ALTER COLUMN, several ADDs at once).
Imports System.Collections.Generic
Imports System.Globalization
Imports System.Text
Imports System.Text.RegularExpressions
Imports Mono.Data.Sqlite

Friend Module JetSql

    ' One token: 'text', [name], `name`, #date#, a word, a number, blanks, or one other character.
    Private ReadOnly TokenRx As New Regex("'(?:[^']|'')*'|\[[^\]]*\]|`[^`]*`|#[^#\r\n]*#|@?[A-Za-z_][A-Za-z0-9_$]*|[0-9]+(?:\.[0-9]*)?|\s+|.", RegexOptions.Compiled)

    Private Function Tokens(ByVal sql As String) As List(Of String)
        Dim list As New List(Of String)
        For Each m As Match In TokenRx.Matches(sql)
            list.Add(m.Value)
        Next
        Return list
    End Function

    Private Function IsWord(ByVal t As String, ByVal w As String) As Boolean
        Return String.Equals(t, w, StringComparison.OrdinalIgnoreCase)
    End Function

    ' Ends a "+" chain: a comma, a bracket, a comparison or a keyword.
    Private ReadOnly ChainEnds As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase) From {
        ",", "(", ")", "=", "<", ">", ";", "AS", "FROM", "WHERE", "AND", "OR", "NOT", "ON", "SELECT", "SET", "ORDER",
        "GROUP", "BY", "HAVING", "LIKE", "IS", "IN", "VALUES", "INTO", "THEN", "ELSE", "WHEN", "BETWEEN", "UNION"}

    ''' <summary>The dialect: TOP n, True/False, #date#, ? and @name markers, "+" between texts.</summary>
    Friend Function Translate(ByVal sql As String) As String
        Dim t As List(Of String) = Tokens(sql)
        ' Each bracket level's TOP n, put as LIMIT n before its closing bracket or at the end.
        Dim pendingLimit As New Stack(Of String)
        pendingLimit.Push(Nothing)
        Dim i As Integer = 0
        While i < t.Count
            Dim s As String = t(i)
            If s.StartsWith("@") AndAlso s.Length > 1 Then
                t(i) = "?"
            ElseIf (IsWord(s, "IsNull") OrElse IsWord(s, "Right")) AndAlso NextSolid(t, i) > 0 AndAlso t(NextSolid(t, i)) = "(" Then
                t(i) = "Jet" & s   ' ISNULL and RIGHT are key words in SQLite
            ElseIf IsWord(s, "True") Then
                ' Jet's True is -1, but this stub writes 1, and JetIsNull likewise gives 1. So SQL
                ' that tests a flag with = -1, which works in Jet, matches no row here, while
                ' tests with <> 0 behave alike in both.
                t(i) = "1"
            ElseIf IsWord(s, "False") Then
                t(i) = "0"
            ElseIf s.Length > 2 AndAlso s.StartsWith("#") AndAlso s.EndsWith("#") Then
                Dim d As Date
                If Date.TryParse(s.Substring(1, s.Length - 2), CultureInfo.InvariantCulture, DateTimeStyles.None, d) Then
                    t(i) = "'" & d.ToString("yyyy-MM-dd HH:mm:ss", CultureInfo.InvariantCulture) & "'"
                End If
            ElseIf s = "(" Then
                pendingLimit.Push(Nothing)
            ElseIf s = ")" Then
                If pendingLimit.Count > 1 Then
                    Dim lim As String = pendingLimit.Pop()
                    If lim IsNot Nothing Then t.Insert(i, " LIMIT " & lim) : i += 1
                End If
            ElseIf IsWord(s, "TOP") Then
                ' SELECT [DISTINCT] TOP n: the n goes to a LIMIT at the end of this level.
                Dim p As Integer = PrevWord(t, i)
                If p >= 0 AndAlso (IsWord(t(p), "SELECT") OrElse IsWord(t(p), "DISTINCT") OrElse IsWord(t(p), "ALL")) Then
                    Dim n As Integer = NextSolid(t, i)
                    ' Jet's TOP n also returns rows tied with the last one in the ORDER BY, and it
                    ' accepts TOP n PERCENT. LIMIT n here stops at exactly n rows. Only the number
                    ' after TOP is moved, so a following PERCENT stays in the SQL that SQLite
                    ' receives.
                    If n > 0 AndAlso Char.IsDigit(t(n)(0)) Then
                        pendingLimit.Pop()
                        pendingLimit.Push(t(n))
                        For k As Integer = i To n
                            t(k) = ""
                        Next
                        i = n
                    End If
                End If
            End If
            i += 1
        End While
        Dim last As String = pendingLimit.Pop()
        If last IsNot Nothing Then
            Dim e As Integer = t.Count
            While e > 0 AndAlso (t(e - 1).Trim() = "" OrElse t(e - 1) = ";")
                e -= 1
            End While
            t.Insert(e, " LIMIT " & last)
        End If
        JoinTexts(t)
        Return String.Concat(t)
    End Function

    Private Function PrevWord(ByVal t As List(Of String), ByVal i As Integer) As Integer
        For k As Integer = i - 1 To 0 Step -1
            If t(k).Trim() <> "" Then Return k
        Next
        Return -1
    End Function

    Private Function NextSolid(ByVal t As List(Of String), ByVal i As Integer) As Integer
        For k As Integer = i + 1 To t.Count - 1
            If t(k).Trim() <> "" Then Return k
        Next
        Return -1
    End Function

    ' Jet's "+" joins texts; SQLite's adds numbers. A chain of "+" that holds a 'text' literal becomes "||".
    Private Sub JoinTexts(ByVal t As List(Of String))
        ' Jet's + joins whenever both operands are text, columns included. Here only a chain
        ' holding a quoted literal becomes ||, so text column + text column stays SQLite addition,
        ' which reads non-numeric texts as 0 and gives a number instead of the joined text.
        Dim plusAt As New List(Of Integer)
        Dim hasText As Boolean = False
        Dim chains As New Stack(Of Tuple(Of List(Of Integer), Boolean))
        For i As Integer = 0 To t.Count
            Dim s As String = If(i < t.Count, t(i), ";")
            If ChainEnds.Contains(s) Then
                If hasText Then
                    For Each k As Integer In plusAt
                        t(k) = "||"
                    Next
                End If
                If s = "(" Then
                    chains.Push(Tuple.Create(plusAt, hasText))
                    plusAt = New List(Of Integer) : hasText = False
                ElseIf s = ")" AndAlso chains.Count > 0 Then
                    ' The bracket as a whole is one operand of the outer chain.
                    Dim outer As Tuple(Of List(Of Integer), Boolean) = chains.Pop()
                    plusAt = outer.Item1 : hasText = outer.Item2
                    Continue For
                Else
                    plusAt = New List(Of Integer) : hasText = False
                End If
            ElseIf s = "+" Then
                plusAt.Add(i)
            ElseIf s.StartsWith("'") Then
                hasText = True
            End If
        Next
    End Sub

    ' ---- Jet DDL types ----

    Private Function MapType(ByVal def As String) As String
        ' def: "name TYPE[(n[,m])] rest"; gives the same with SQLite's type.
        Dim m As Match = Regex.Match(def, "^(\s*(?:\[[^\]]*\]|`[^`]*`|""[^""]*""|\S+)\s+)([A-Za-z]+)(\s*\([^)]*\))?(.*)$", RegexOptions.Singleline)
        If Not m.Success Then Return def
        Dim head As String = m.Groups(1).Value, rest As String = m.Groups(4).Value
        Dim size As String = m.Groups(3).Value
        Select Case m.Groups(2).Value.ToUpperInvariant()
            Case "TEXT", "VARCHAR", "CHAR", "STRING", "NVARCHAR", "NCHAR"
                ' COLLATE NOCASE makes comparisons ignore case as Jet's text fields do. SQLite's
                ' NOCASE folds only ASCII letters, though, so accented capital and small letters
                ' still differ here, unlike in Jet.
                Return head & "TEXT" & size & " COLLATE NOCASE" & rest
            Case "MEMO", "LONGTEXT", "NOTE", "NTEXT"
                Return head & "TEXT COLLATE NOCASE" & rest
            Case "NUMBER", "DOUBLE", "FLOAT", "FLOAT8", "IEEEDOUBLE"
                Return head & "DOUBLE" & rest
            Case "SINGLE", "REAL", "FLOAT4", "IEEESINGLE"
                Return head & "REAL" & rest
            Case "LONG", "INTEGER", "INT", "INTEGER4"
                Return head & "INT" & rest
            Case "SHORT", "SMALLINT", "INTEGER2", "BYTE", "TINYINT"
                Return head & "SMALLINT" & rest
            Case "YESNO", "BIT", "LOGICAL", "BOOLEAN"
                Return head & "BIT" & rest
            Case "DATETIME", "DATE", "TIME", "TIMESTAMP"
                Return head & "DATETIME" & rest
            Case "AUTOINCREMENT", "COUNTER", "IDENTITY"
                ' Jet lets a COUNTER field sit beside a primary key on other fields. Here the
                ' counter becomes the primary key, and only an inline PRIMARY KEY after it is
                ' removed, so a table that also declares a separate primary key constraint fails
                ' in SQLite for having more than one primary key.
                Return head & "INTEGER PRIMARY KEY AUTOINCREMENT" & Regex.Replace(rest, "\bPRIMARY\s+KEY\b", "", RegexOptions.IgnoreCase)
            Case Else
                Return def
        End Select
    End Function

    ' Splits "a, b(1,2), c" at the commas outside brackets.
    Private Function SplitDefs(ByVal s As String) As List(Of String)
        Dim parts As New List(Of String)
        Dim depth As Integer = 0, start As Integer = 0
        For i As Integer = 0 To s.Length - 1
            Select Case s(i)
                Case "("c : depth += 1
                Case ")"c : depth -= 1
                Case ","c
                    If depth = 0 Then parts.Add(s.Substring(start, i - start)) : start = i + 1
            End Select
        Next
        parts.Add(s.Substring(start))
        Return parts
    End Function

    Private ReadOnly CreateRx As New Regex("^\s*CREATE\s+TABLE\s+(\S+?|\[[^\]]*\])\s*\((.*)\)\s*;?\s*$", RegexOptions.IgnoreCase Or RegexOptions.Singleline)
    Private ReadOnly AlterRx As New Regex("^\s*ALTER\s+TABLE\s+(\[[^\]]*\]|\S+)\s+(ADD|ALTER)(\s+COLUMN)?\s+(.*?)\s*;?\s*$", RegexOptions.IgnoreCase Or RegexOptions.Singleline)
    Private ReadOnly IntoRx As New Regex("^\s*SELECT\s+(.*?)\s+INTO\s+(?:\[;([^\]]*)\]\s*\.\s*)?(\[[^\]]*\]|[A-Za-z_][A-Za-z0-9_]*)\s+(FROM\s+(.*))$", RegexOptions.IgnoreCase Or RegexOptions.Singleline)

    ''' <summary>Runs one Jet statement on the connection; gives the rows changed.</summary>
    Friend Function RunNonQuery(ByVal con As SqliteConnection, ByVal tx As SqliteTransaction, ByVal sql As String, ByVal values As List(Of Object), ByVal timeout As Integer) As Integer
        sql = Translate(sql)
        Dim m As Match = CreateRx.Match(sql)
        If m.Success Then
            Dim defs As New List(Of String)
            For Each d As String In SplitDefs(m.Groups(2).Value)
                defs.Add(If(Regex.IsMatch(d, "^\s*(CONSTRAINT|PRIMARY|UNIQUE|FOREIGN)\b", RegexOptions.IgnoreCase), d, MapType(d)))
            Next
            Exec(con, tx, "CREATE TABLE " & m.Groups(1).Value & " (" & String.Join(",", defs) & ")", values, timeout)
            Return 0
        End If
        m = AlterRx.Match(sql)
        If m.Success Then
            Dim table As String = m.Groups(1).Value
            If m.Groups(2).Value.ToUpperInvariant() = "ADD" Then
                ' Jet adds several columns in one statement, SQLite one at a time.
                For Each d As String In SplitDefs(m.Groups(4).Value)
                    Exec(con, tx, "ALTER TABLE " & table & " ADD COLUMN " & MapType(d.Trim()), Nothing, timeout)
                Next
                Return 0
            End If
            Return AlterColumn(con, tx, Unquote(table), MapType(m.Groups(4).Value.Trim()), timeout)
        End If
        m = IntoRx.Match(sql)
        If m.Success Then Return SelectInto(con, tx, m, values, timeout)
        If Regex.IsMatch(sql, "^\s*(CREATE|DROP|ALTER)\b", RegexOptions.IgnoreCase) Then
            Exec(con, tx, sql, values, timeout)
            Return 0   ' SQLite would repeat the count of the statement before
        End If
        Return Exec(con, tx, sql, values, timeout)
    End Function

    Friend Function Unquote(ByVal name As String) As String
        name = name.Trim()
        If name.Length > 1 AndAlso (name(0) = "["c OrElse name(0) = "`"c OrElse name(0) = """"c) Then Return name.Substring(1, name.Length - 2)
        Return name
    End Function

    ' SELECT cols INTO [;PWD=…;DATABASE=path].T FROM …, or INTO T: makes table T (in the other file) from the query.
    Private Function SelectInto(ByVal con As SqliteConnection, ByVal tx As SqliteTransaction, ByVal m As Match, ByVal values As List(Of Object), ByVal timeout As Integer) As Integer
        Dim target As String = Unquote(m.Groups(3).Value)
        Dim prefix As String = ""
        Dim ext As String = m.Groups(2).Value
        If ext <> "" Then
            Dim path As String = Nothing
            For Each part As String In ext.Split(";"c)
                Dim eq As Integer = part.IndexOf("="c)
                If eq > 0 AndAlso part.Substring(0, eq).Trim().ToUpperInvariant() = "DATABASE" Then path = part.Substring(eq + 1).Trim()
            Next
            path = OleDbConnection.ResolvePath(path)
            If Not IO.File.Exists(path) Then Throw New IO.FileNotFoundException("Could not find file '" & path & "'.", path)
            Exec(con, Nothing, "ATTACH DATABASE '" & path.Replace("'", "''") & "' AS jetext", Nothing, timeout)
            prefix = "jetext."
        End If
        Try
            Dim query As String = "SELECT " & m.Groups(1).Value & " " & m.Groups(4).Value
            ' SELECT * FROM one table keeps that table's column types; anything else takes the types SQLite gives.
            Dim src As Match = Regex.Match(m.Groups(5).Value, "^(\[[^\]]*\]|[A-Za-z_][A-Za-z0-9_]*)\s*(WHERE\b.*|ORDER\b.*|)$", RegexOptions.IgnoreCase Or RegexOptions.Singleline)
            Dim create As String = Nothing
            If m.Groups(1).Value.Trim() = "*" AndAlso src.Success Then
                Using c As New SqliteCommand("SELECT sql FROM main.sqlite_master WHERE type='table' AND name=? COLLATE NOCASE", con, tx)
                    c.Parameters.Add(New SqliteParameter With {.Value = Unquote(src.Groups(1).Value)})
                    create = TryCast(c.ExecuteScalar(), String)
                End Using
            End If
            If create IsNot Nothing Then
                create = Regex.Replace(create, "^\s*CREATE\s+TABLE\s+(""[^""]*""|\[[^\]]*\]|`[^`]*`|[^\s(]+)", "CREATE TABLE " & prefix & "[" & target & "]", RegexOptions.IgnoreCase)
                Exec(con, tx, create, Nothing, timeout)
                Return Exec(con, tx, "INSERT INTO " & prefix & "[" & target & "] " & query, values, timeout)
            End If
            ' Columns made this way carry no COLLATE NOCASE, so their texts compare
            ' case-sensitively, unlike the Jet fields they came from.
            Exec(con, tx, "CREATE TABLE " & prefix & "[" & target & "] AS " & query, values, timeout)
            Return Exec(con, tx, "SELECT COUNT(*) FROM " & prefix & "[" & target & "]", Nothing, timeout, True)
        Finally
            If prefix <> "" Then Exec(con, Nothing, "DETACH DATABASE jetext", Nothing, timeout)
        End Try
    End Function

    ' ALTER TABLE T ALTER COLUMN c type: SQLite cannot, so the table is made again with the new type and its rows copied.
    Private Function AlterColumn(ByVal con As SqliteConnection, ByVal tx As SqliteTransaction, ByVal table As String, ByVal def As String, ByVal timeout As Integer) As Integer
        Dim col As String = Unquote(Regex.Match(def, "^(\[[^\]]*\]|\S+)").Value)
        Dim defs As New List(Of String), found As Boolean = False
        Using c As New SqliteCommand("PRAGMA table_info([" & table & "])", con, tx)
            Using r As SqliteDataReader = c.ExecuteReader()
                While r.Read()
                    Dim name As String = r.GetString(1)
                    If String.Equals(name, col, StringComparison.OrdinalIgnoreCase) Then
                        defs.Add("[" & name & "]" & def.Substring(Regex.Match(def, "^(\[[^\]]*\]|\S+)").Length))
                        found = True
                    Else
                        Dim d As String = "[" & name & "] " & r.GetString(2)
                        If Regex.IsMatch(r.GetString(2), "TEXT|CHAR|CLOB", RegexOptions.IgnoreCase) Then d &= " COLLATE NOCASE"
                        If r.GetInt32(5) = 1 Then d &= " PRIMARY KEY" & If(r.GetString(2).ToUpperInvariant() = "INTEGER", " AUTOINCREMENT", "")
                        If Not r.IsDBNull(4) Then d &= " DEFAULT " & r.GetValue(4).ToString()
                        defs.Add(d)
                    End If
                End While
            End Using
        End Using
        If Not found Then Throw New InvalidOperationException("Field '" & col & "' does not exist in table '" & table & "'.")
        Exec(con, tx, "CREATE TABLE [jet_alter_tmp] (" & String.Join(",", defs) & ")", Nothing, timeout)
        Exec(con, tx, "INSERT INTO [jet_alter_tmp] SELECT * FROM [" & table & "]", Nothing, timeout)
        Exec(con, tx, "DROP TABLE [" & table & "]", Nothing, timeout)
        Exec(con, tx, "ALTER TABLE [jet_alter_tmp] RENAME TO [" & table & "]", Nothing, timeout)
        Return 0
    End Function

    Private Function Exec(ByVal con As SqliteConnection, ByVal tx As SqliteTransaction, ByVal sql As String, ByVal values As List(Of Object), ByVal timeout As Integer, Optional ByVal scalar As Boolean = False) As Integer
        Using c As SqliteCommand = MakeCommand(con, tx, sql, values, timeout)
            If scalar Then Return Convert.ToInt32(c.ExecuteScalar())
            Return c.ExecuteNonQuery()
        End Using
    End Function

    ''' <summary>A SQLite command for SQL already translated, the values bound to its "?" marks in order.</summary>
    Friend Function MakeCommand(ByVal con As SqliteConnection, ByVal tx As SqliteTransaction, ByVal sql As String, ByVal values As List(Of Object), ByVal timeout As Integer) As SqliteCommand
        Dim c As New SqliteCommand(sql, con, tx)
        If timeout > 0 Then c.CommandTimeout = timeout
        If values IsNot Nothing Then
            For Each v As Object In values
                c.Parameters.Add(New SqliteParameter With {.Value = v})
            Next
        End If
        Return c
    End Function

End Module
