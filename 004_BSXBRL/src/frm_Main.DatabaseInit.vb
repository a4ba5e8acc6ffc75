' Prepares the facts database and reads values from the "Предметная" table of the shared _dataSet
' for a partial form class. InitialiseDatabase opens the connection through _remoteServer and
' drops the holder tables. Unless a large СПОД dataset is detected, it also runs a fixed sequence
' of rebuild statements, and it reports success as True or False. The lookup helpers filter
' "Предметная" by an element column and return a cleaned string from the first matching row, or ""
' when nothing matches. ReportKind steers both the database setup and LookupDisplayName2.
Imports App

Partial Public Class frm_Main
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs every statement through the same Connection and ConnectionStatus. Each result
    ''' overwrites Result and is never inspected, so only a thrown exception changes the outcome.
    ''' </summary>
    Private Function InitialiseDatabase() As Object
        Try

            Dim projectKind As String = ""
            ' ProcessBackup is called before the connection is initialised, so it runs even if
            ' connecting later fails.
            ProcessBackup("Создание таблиц-фактов")

            ' projectKind becomes "СПОД" only when ReportKind is СПОД and the table holds more
            ' than 60 rows. For example, 61 rows skips the rebuild block below, while 60 rows
            ' still runs it.
            If ReportKind = "СПОД" Then
                If _dataSet.Tables("").Rows.Count > 60 Then
                    projectKind = "СПОД"
                End If
            End If


            ' The connection must be initialised here, before any ExecuteNonQueryNew call that
            ' uses it.
            _remoteServer.InitialiseConn(Connection, ConnectionString & SourcePath, CryptoPassword(), 0)
            Dim Result As Object

            ' Both holder tables are dropped unconditionally, so a large СПОД project ends this
            ' method without them.
            Result = _remoteServer.ExecuteNonQueryNew(Connection, "DROP TABLE IF EXISTS facts_holderaudit;",
                                                      ConnectionStatus, CType(Nothing, Byte()))

            Result = _remoteServer.ExecuteNonQueryNew(Connection, "DROP TABLE IF EXISTS facts_holder;",
                                                      ConnectionStatus, CType(Nothing, Byte()))


            ' The doc tables are dropped and everything is rebuilt only when projectKind was left
            ' unset by the check above.
            If projectKind = "" Then
                Result = _remoteServer.ExecuteNonQueryNew(Connection, "DROP TABLE IF EXISTS facts_auditordoc;",
                                                          ConnectionStatus, CType(Nothing, Byte()))

                Result = _remoteServer.ExecuteNonQueryNew(Connection, "DROP TABLE IF EXISTS facts_holderdoc;",
                                                          ConnectionStatus, CType(Nothing, Byte()))

                Dim TextFact As String = ""

                ' TextFact is chosen by ReportKind, with separate branches for СПОД, ЦБ and every
                ' other kind.
                If ReportKind = "СПОД" Then
                    TextFact = "" & Original & "можно выполнять"
                ElseIf ReportKind = "ЦБ" Then
                    TextFact = "" & Original & "можно выполнять"
                Else
                    TextFact = "" & Original & "можно выполнять"
                End If

                Result = _remoteServer.ExecuteNonQueryNew(Connection, TextFact, ConnectionStatus, CType(Nothing, Byte()))


                Dim holderSql As String = ""
                Result = _remoteServer.ExecuteNonQueryNew(Connection, holderSql, ConnectionStatus, CType(Nothing, Byte()))


                ' After dropping the temp table, this strips the first character of each holder
                ' ending in VALUE. For example, "_AVALUE" has length 7, so right(holder, 6) gives
                ' "AVALUE".
                Dim SqlSQ As String = "drop table if exists tmpfact_holderaudit;" & Current &
                    "update main.facts_holderaudit set holder =  right( holder,length(holder)-1)  where holder like '%VALUE'" &
                    Original & "можно выполнять"
                Result = _remoteServer.ExecuteNonQueryNew(Connection, SqlSQ, ConnectionStatus, CType(Nothing, Byte()))

                ' Applies the same first-character strip to main.facts_holder.
                SqlSQ = "drop table if exists tmpfacts_holder" & Original &
                    "update main.facts_holder set holder = right(holder , length(holder) - 1)  where holder like '%VALUE'" &
                    Original & "можно выполнять"
                Result = _remoteServer.ExecuteNonQueryNew(Connection, SqlSQ, ConnectionStatus, CType(Nothing, Byte()))

                Dim finalSql As String = "" & Original & "можно выполнять"
                Result = _remoteServer.ExecuteNonQueryNew(Connection, finalSql, ConnectionStatus, CType(Nothing, Byte()))

            End If

            ' True is reached only when every statement above completed without throwing.
            InitialiseDatabase = True
        Catch ex As Exception
            ' Any exception, including one from InitialiseConn, yields False with no message
            ' shown.
            InitialiseDatabase = False
        End Try

    End Function

    ''' <summary>
    ''' The element name passes through ToStr and is quoted into a DataTable.Select filter. The
    ''' "Summa " column (trailing space included) of the first match is returned, and no match gives
    ''' "".
    ''' </summary>
    Private Function LookupValueCode(ElementName As String) As String

        Dim p() As DataRow = _dataSet.Tables("Предметная").[Select]("element='" & ToStr(ElementName) & "'")
        If p.Length > 0 Then
            LookupValueCode = StringConverter2.AsString(Clean(p(0)("Summa ")))
        Else
            LookupValueCode = ""
        End If
    End Function


    ''' <summary>
    ''' Performs a two-step lookup: the element's row supplies a Факты_Cовокупность_АО code, and
    ''' that code is then used as the filter for a second Select on the same table.
    ''' </summary>
    Private Function ResolveNestedValue(ElementName As String) As String
        Dim code As String = ""
        Dim p() As DataRow = _dataSet.Tables("Предметная").[Select]("Элемент='" & ToStr(ElementName) & "'", "")
        If p.Length > 0 Then
            If (TextNormalizer.Normalize(FooterText) = "Сокр_солопоставимый") And (ElementName = "610_ДевиацияСекторАКТИВ" Or ElementName = "610_ДевиацияСекторПАССИВ") And ReportKind <> "СПОД" And p.Length = 1 Then
                code = StringConverter2.AsString(Clean(p(0)("Факты_Cовокупность_АО")))
            Else
                code = StringConverter2.AsString(Clean(p(0)("Факты_Cовокупность_АО")))
            End If
            ' The second Select is indexed with (0) directly. If the code matches no row,
            ' IndexOutOfRangeException reaches the caller, because this method has no Try.
            ResolveNestedValue = Clean(_dataSet.Tables("Предметная").[Select]("" & ToStr(code) & "'")(0)(""))
        Else
            ResolveNestedValue = ""
        End If
    End Function

    ''' <summary>
    ''' Clean is applied both before and after the string conversion of ЗначениеСпецСимвол.
    ''' </summary>
    Private Function LookupDisplayName(ElementName As String) As String
        Dim p() As DataRow = _dataSet.Tables("Предметная").[Select]("Элемент='" & ToStr(ElementName) & "'")
        If p.Length > 0 Then
            LookupDisplayName = Clean(StringConverter2.AsString(Clean(p(0)("ЗначениеСпецСимвол"))))
        Else
            LookupDisplayName = ""
        End If
    End Function

    ''' <summary>
    ''' Every element of values must be a String. Otherwise ToArray(GetType(String)) throws
    ''' InvalidCastException. The joined text is returned as Object, and callers convert it with
    ''' CStr.
    ''' </summary>
    Private Function BuildIdList(values As ArrayList, prefix As String) As Object
        Return prefix & "" & String.Join("", CType(values.ToArray(GetType(String)), String())) & "можно выполнять"
    End Function

    ''' <summary>
    ''' Runs one Select per source row, using the BuildIdList prefix plus that row's
    ''' ЗначениеСпецСимвол. It returns Nothing instead of a partial list if anything throws.
    ''' </summary>
    Private Function CollectUniqueRows(values As ArrayList, ByRef sourceRows As ArrayList) As Object
        Try
            Dim idFilter As String = CStr(BuildIdList(values, "Summa "))
            Dim uniqueRows As New ArrayList
            For Each sourceRow As DataRow In sourceRows
                Dim found() As DataRow = _dataSet.Tables("Предметная").[Select](idFilter & "" & ToStr(sourceRow("ЗначениеСпецСимвол")) & "'", "")
                If Not CStr(sourceRow("ЗначениеСпецСимвол")).Contains("") Then
                    ' Inside this branch, a match count unequal to values.Count skips the source
                    ' row entirely. For example, 2 rows found for 3 values adds nothing.
                    If found.Count() <> values.Count Then
                        Continue For
                    End If
                End If
                For index As Integer = 0 To found.Length - 1
                    ' DataRow does not override Equals, so Contains compares by reference. A row
                    ' found through two source rows is added once, keeping first-seen order.
                    If Not uniqueRows.Contains(found(index)) Then
                        uniqueRows.Add(found(index))
                    End If
                Next
            Next
            CollectUniqueRows = uniqueRows
        Catch ex As Exception
            CollectUniqueRows = Nothing
        End Try
    End Function

    Private Function FirstNonBlankToken(text As String) As String
        Try
            Dim tokens() As String = Nothing
            Dim source As String = text
            Dim separators(0) As String
            separators(0) = ""
            Dim parts() As String = source.Split(separators, StringSplitOptions.None)
            ' Whitespace-only parts are dropped and the rest trimmed. For example, parts "  ", "
            ' ab ", "c" yield "ab" as the first token.
            tokens = parts.Where(Function(t) Not String.IsNullOrWhiteSpace(t)).Select(Function(t) t.Trim()).ToArray()
            If tokens.Length > 0 Then
                FirstNonBlankToken = tokens(0)
                Exit Try
            End If
            FirstNonBlankToken = ""
        Catch ex As Exception
            ' After ShowError, the function returns its default value, Nothing, because no
            ' assignment happened.
            ShowError("" & ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' СПОД and ЦБ reports use a direct element lookup. Every other kind remaps the name, rewrites
    ''' its last character, then looks it up.
    ''' </summary>
    Private Function LookupDisplayName2(ElementName As String) As String
        If ReportKind = "СПОД" Or ReportKind = "ЦБ" Then
            Dim p() As DataRow = _dataSet.Tables("Предметная").[Select]("element='" & ToStr(ElementName) & "'")
            If p.Length > 0 Then
                Return StringConverter2.AsString(Clean(p(0)("")))
            End If
        Else
            ' Cases are tested in order and the first equal key wins. An unmatched name keeps its
            ' original, un-normalised text.
            Select Case StringConverter2.AsString(TextNormalizer.Normalize(ElementName))
                Case TextNormalizer.NormalizeKey("")
                    ElementName = TextNormalizer.NormalizeKey("")
                Case TextNormalizer.NormalizeKey("")
                    ElementName = TextNormalizer.NormalizeKey("")
                Case TextNormalizer.NormalizeKey("")
                    ElementName = TextNormalizer.NormalizeKey("")
                Case TextNormalizer.NormalizeKey("")
                    ElementName = TextNormalizer.NormalizeKey("")
                Case TextNormalizer.NormalizeKey("")
                    ElementName = TextNormalizer.NormalizeKey("")
                Case TextNormalizer.NormalizeKey("")
                    ElementName = TextNormalizer.NormalizeKey("")
                Case TextNormalizer.NormalizeKey("")
                    ElementName = TextNormalizer.NormalizeKey("")
                Case TextNormalizer.NormalizeKey("")
                    ElementName = TextNormalizer.NormalizeKey("")
                Case TextNormalizer.NormalizeKey("")
                    ElementName = TextNormalizer.NormalizeKey("")
                Case TextNormalizer.NormalizeKey("")
                    ElementName = TextNormalizer.NormalizeKey("")
                Case TextNormalizer.NormalizeKey("")
                    ElementName = TextNormalizer.NormalizeKey("")
                Case TextNormalizer.NormalizeKey("")
                    ElementName = TextNormalizer.NormalizeKey("")
                Case TextNormalizer.NormalizeKey("")
                    ElementName = TextNormalizer.NormalizeKey("")
            End Select
            ' Drops the final character before appending, so "ABC" becomes "AB" plus the suffix. A
            ' zero-length name throws ArgumentOutOfRangeException here.
            ElementName = ElementName.Substring(0, ElementName.Length - 1) & ""
            Dim found() As DataRow = _dataSet.Tables("Предметная").[Select]("" & ToStr(ElementName) & "'")
            If found.Length > 0 Then
                Return StringConverter2.AsString(Clean(found(0)("")))
            End If
        End If
        ' Both paths fall through to "" when no row matched.
        Return ""
    End Function

End Class
