' Writes fact values and their dimension relations to a remote database and answers lookups
' against the in-memory CompanyFacts and CompanyFacts_Presentation tables of _dataSet.
' SaveScenarioValues inserts one presentation row first, reads back its sequence_no, and then
' inserts relation rows that point at that number, so the two inserts must stay in that order. The
' shared command objects _deleteCommand, _detailCommand and _lookupCommand are filled in place and
' serialized for _remoteServer, so any parameter not set here keeps its earlier value. The fields
' _machineId, _pathKey, _categoryCode and _userName act as scratch space between steps and are
' cleared after each relation row. Two per-role hashtables hand out stable numbered ids for keys.
Imports System.DirectoryServices
Imports System.Globalization.CultureInfo
Imports System.Text
Imports System.Text.RegularExpressions
Imports System.Web
Imports AeLinkServerHelper
Imports App
Imports Aucent.MAX.AXE.Common.Data
Imports Aucent.MAX.AXE.XBRLTools
Imports CefSharp
Imports CefSharp.WinForms
Imports HtmlAgilityPack
Imports Ionic.Zip
Imports Microsoft.Web.Services3
Imports Microsoft.Win32
Imports Newtonsoft.Json
Imports RemoteClass
Imports WebControlCS
Imports Web.ZipClass
Partial Public Class frm_Main
    Inherits Form

    ''' <summary>
    ''' Saves one fact as a CompanyFacts_Presentation row, then stores its scenarios as
    ''' CompanyFacts_PresentationTopRelation rows linked by the new row's sequence_no. The roleType
    ''' value picks both the label texts and how scenarios are parsed. The outer Try swallows every
    ''' error, so a failure at any step ends the save without notice, and rows already inserted stay
    ''' in place.
    ''' </summary>
    Private Sub SaveScenarioValues(ByVal factValue As String, ByVal endDate As String, ByVal elementId As String, ByVal scenarios As ArrayList, Optional ByVal roleType As String = "")
        Try
            Dim roleTitle As String = LookupDisplayName(elementId)
            Dim orderNumber As Integer = 0
            Dim itemType As String = LookupValueByName(elementId)
            _deleteCommand.Parameters.Item("@arcroletitle").Value = elementId

            ' itemType is the periodtype column found by LookupValueByName and is matched
            ' case-insensitively. A date such as "31/12/2023" becomes Substring(6)="2023",
            ' Substring(3,2)="12" and Substring(0,2)="31", which gives "2023-12-31". A value
            ' shorter than 6 characters or with non-numeric parts throws, and the save is
            ' abandoned.
            If (itemType.ToLower.Contains(LCase("dateItemType"))) Then
                _deleteCommand.Parameters.Item("@val").Value = CDbl(factValue.Substring(6)).ToString("00") & "-" & CDbl(factValue.Substring(3, 2)).ToString("00") & "-" & CDbl(factValue.Substring(0, 2)).ToString("00")
            ElseIf (itemType.ToLower.Contains(LCase("monetaryItemType"))) Then
                ' The value is divided by _scaleFactor, rounded to two decimals and parsed back,
                ' so trailing zeros drop. For example, 1500 with a factor of 1000 gives "1.50" and
                ' is stored as "1.5". Both the formatting and the parsing use the current culture.
                _deleteCommand.Parameters.Item("@val").Value = CDbl((CDbl(factValue) / _scaleFactor).ToString("0.00")).ToString
            Else
                _deleteCommand.Parameters.Item("@val").Value = factValue

            End If
            _deleteCommand.Parameters.Item("@enddate").Value = endDate
            ' These three label parameters must match the roleType branches below. Any
            ' unrecognized or empty roleType is stored as a non-summation item and gets no
            ' relation rows.
            If (roleType = "calculation") Then
                _deleteCommand.Parameters.Item("@preferredLabeldesc").Value = "SummationItem"
                _deleteCommand.Parameters.Item("@fromtoLabeldesc").Value = "Child Summed to Total"
                _deleteCommand.Parameters.Item("@fromToLabel").Value = "Child Summed to Total"
            ElseIf (roleType = "CalculationTotalLabelRole_54") Then
                _deleteCommand.Parameters.Item("@preferredLabeldesc").Value = "totalLabel"
                _deleteCommand.Parameters.Item("@fromtoLabeldesc").Value = "Child Summed to Total"
                _deleteCommand.Parameters.Item("@fromToLabel").Value = "Child Summed to Total"
            ElseIf (roleType = "PresentationParentChildRole") Then
                _deleteCommand.Parameters.Item("@preferredLabeldesc").Value = "TotalParentChild"
                _deleteCommand.Parameters.Item("@fromtoLabeldesc").Value = "ParentChild"
                _deleteCommand.Parameters.Item("@fromToLabel").Value = "ParentChild"
            Else
                _deleteCommand.Parameters.Item("@preferredLabeldesc").Value = "NonSummationItem"
                _deleteCommand.Parameters.Item("@fromtoLabeldesc").Value = "No Child Summed to Total"
                _deleteCommand.Parameters.Item("@fromToLabel").Value = "No Child Summed to Total"
            End If
            _deleteCommand.Parameters.Item("@roletitle").Value = roleTitle
            ' Only some of the parameters named in this statement are assigned above.
            ' @repfilingid, @order_no, @form, @elementid, @DimensionId, @DimensionValue and the
            ' fiscal focus values carry whatever _deleteCommand already holds.
            Dim insertSql As String = "INSERT INTO [WebManagerNYC].[dbo].[CompanyFacts_Presentation] " _
            & "(repfilingid" _
            & ", arcroletitle" _
            & ", val" _
            & ", enddate" _
            & ", preferredLabeldesc" _
            & ", fromtoLabeldesc" _
            & ", fromTolabel" _
            & ", order_no" _
            & ", roletitle" _
            & ", form" _
            & ", elementid" _
            & ", DimensionId" _
            & ", DimensionValue" _
            & ", documentfiscalperiodfocus" _
            & ", documentfiscalyearfocus" _
            & "  ) " _
            & "VALUES (@repfilingid" _
            & " , @arcroletitle" _
            & " , @val" _
            & " , @enddate" _
            & " , @preferredLabeldesc" _
            & " , @fromtoLabeldesc" _
            & " , @fromToLabel" _
            & " , @order_no" _
            & ", @roletitle" _
            & ", @form" _
            & ", @elementid" _
            & ", @DimensionId" _
            & ", @DimensionValue" _
            & ", @documentfiscalperiodfocus" _
            & ", @documentfiscalyearfocus" _
            & ")"
            _remoteServer.ExecuteNonQueryNew(ReportSubtitle, insertSql, LastMessage, SerializeCommand(_deleteCommand))
            Dim selectSql As String = "SELECT sequence_no FROM CompanyFacts_Presentation WHERE repfilingId =@RepFilingCompanyFactId AND elementId = @elementid"

            ' The scalar result is converted to Integer and becomes the link value for every
            ' relation row below. If the result cannot be converted, the outer Catch ends the
            ' method after the presentation row has already been written.
            orderNumber = _remoteServer.executeScalarNew(ReportSubtitle, selectSql, LastMessage, Nothing)
            ' Each loop pass overwrites the two fields, so only the last scenario survives and at
            ' most one relation row is written for a calculation fact. With an empty list, the
            ' fields keep the values they held on entry.
            If (roleType = "calculation") Then
                For Each at As Scenario In scenarios
                    _machineId = Trim(at.ValueType)
                    _pathKey = Trim(at.ValueName)
                Next
                ' This inner Try lets a failed parse or insert skip the relation row without
                ' reaching the outer handler. When it fails, the scratch fields are not cleared.
                Try
                    _machineId = _machineId.Replace("[", "").Replace("]", "")
                    ' Brackets are stripped and only the text before the first underscore is kept
                    ' when there is one. For example, "[abc_def]" becomes "abc". A value with no
                    ' underscore is kept whole.
                    Dim strarray() As String = _machineId.Split(New Char() {"_"c})
                    If (strarray.Length >= 2) Then
                        _machineId = strarray(0)
                    End If
                    ' This keeps the text after the last slash and trims closing brackets, then
                    ' cuts at a slash again. For example, "[a/b/c]" gives "c]", then "c". When
                    ' there is no slash, LastIndexOf returns -1 and the whole string is kept.
                    _pathKey = _pathKey.Substring(_pathKey.LastIndexOf("/") + 1).Trim(New Char() {"]"c})
                    _pathKey = _pathKey.Substring(_pathKey.LastIndexOf("/") + 1)
                    _categoryCode = LookupValueCode(_pathKey)
                    _detailCommand.Parameters.Item("@RepFilingCompanyFactId").Value = orderNumber
                    ' This branch never assigns _userName, so ParentElement gets whatever that
                    ' field holds when the method starts.
                    _detailCommand.Parameters.Item("@ParentElement").Value = _userName
                    _detailCommand.Parameters.Item("@ChildElement").Value = _pathKey
                    _detailCommand.Parameters.Item("@TopLevelElement").Value = _categoryCode
                    _detailCommand.Parameters.Item("@roletitle").Value = roleTitle
                    _detailCommand.Parameters.Item("@Value").Value = _machineId

                    Dim strSql As String = "INSERT INTO [WebManagerNYC].[dbo].[CompanyFacts_PresentationTopRelation] " _
                                    & "(ParentElement" _
                                    & ", ChildElement" _
                                    & ", TopLevelElement" _
                                    & ", roletitle" _
                                    & ", RepFilingCompanyFactId" _
                                    & ",value" _
                                    & "  ) " _
                                    & "VALUES (@ParentElement" _
                                    & ", @ChildElement" _
                                    & ", @TopLevelElement" _
                                    & ", @roletitle" _
                                    & ", @RepFilingCompanyFactId" _
                                    & ", @Value" _
                                    & ")"
                    Dim result As Object = _remoteServer.executeScalarNew(ReportSubtitle, strSql, LastMessage, SerializeCommand(_detailCommand))
                    ' Clearing the shared fields stops values from this row leaking into the next
                    ' call or the next relation row.
                    _categoryCode = ""
                    _userName = ""
                    _pathKey = ""
                    _machineId = ""
                Catch ex As Exception
                End Try

            ElseIf (roleType = "CalculationTotalLabelRole_54") Then
                ' One relation row is written per scenario. Each value keeps only the text after
                ' its last double-quote character, for example x"Segment becomes Segment. A value
                ' with no quote is kept whole.
                For Each at As Scenario In scenarios
                    _categoryCode = Trim(at.ValueType)
                    _categoryCode = _categoryCode.Substring(_categoryCode.LastIndexOf("""") + 1)
                    _userName = Trim(at.ValueName)
                    _userName = _userName.Substring(_userName.LastIndexOf("""") + 1)
                    _detailCommand.Parameters.Item("@RepFilingCompanyFactId").Value = orderNumber
                    _detailCommand.Parameters.Item("@ParentElement").Value = _userName
                    ' _pathKey and _machineId are not set in this branch. The first row takes
                    ' whatever the fields hold on entry, and later rows get the empty strings left
                    ' by the reset at the end of each pass.
                    _detailCommand.Parameters.Item("@ChildElement").Value = _pathKey
                    _detailCommand.Parameters.Item("@TopLevelElement").Value = _categoryCode
                    _detailCommand.Parameters.Item("@roletitle").Value = roleTitle
                    _detailCommand.Parameters.Item("@Value").Value = _machineId

                    Dim strSql As String = "INSERT INTO [WebManagerNYC].[dbo].[CompanyFacts_PresentationTopRelation] " _
                                    & "(ParentElement" _
                                    & ", ChildElement" _
                                    & ", TopLevelElement" _
                                    & ", roletitle" _
                                    & ", RepFilingCompanyFactId" _
                                    & ",value" _
                                    & "  ) " _
                                    & "VALUES (@ParentElement" _
                                    & ", @ChildElement" _
                                    & ", @TopLevelElement" _
                                    & ", @roletitle" _
                                    & ", @RepFilingCompanyFactId" _
                                    & ", @Value" _
                                    & ")"
                    Dim result As Object = _remoteServer.executeScalarNew(ReportSubtitle, strSql, LastMessage, SerializeCommand(_detailCommand))
                    _categoryCode = ""
                    _userName = ""
                    _pathKey = ""
                    _machineId = ""
                Next
            ElseIf (roleType = "PresentationParentChildRole") Then
                ' Each scenario is written as its own row, and the ValueType text picks how it is
                ' parsed. Only an exact, trimmed "explicitMember" takes the slash-path parsing.
                ' Anything else takes the quote-based parsing used for total labels.
                For Each at As Scenario In scenarios
                    If (Trim(CStr(at.ValueType)) = "explicitMember") Then
                        ' Here _machineId is the literal "explicitMember", which has no brackets
                        ' or underscore, so Value is always stored as "explicitMember".
                        _machineId = Trim(at.ValueType)
                        _pathKey = Trim(at.ValueName)
                        _machineId = _machineId.Replace("[", "").Replace("]", "")
                        Dim strarray() As String = _machineId.Split(New Char() {"_"c})
                        If (strarray.Length >= 2) Then
                            _machineId = strarray(0)
                        End If
                        _pathKey = _pathKey.Substring(_pathKey.LastIndexOf("/") + 1).Trim(New Char() {"]"c})
                        _pathKey = _pathKey.Substring(_pathKey.LastIndexOf("/") + 1)
                        _categoryCode = LookupValueCode(_pathKey)
                        _detailCommand.Parameters.Item("@RepFilingCompanyFactId").Value = orderNumber
                        _detailCommand.Parameters.Item("@ParentElement").Value = _userName
                        _detailCommand.Parameters.Item("@ChildElement").Value = _pathKey
                        _detailCommand.Parameters.Item("@TopLevelElement").Value = _categoryCode
                        _detailCommand.Parameters.Item("@roletitle").Value = roleTitle
                        _detailCommand.Parameters.Item("@Value").Value = _machineId

                        Dim strSql As String = "INSERT INTO [WebManagerNYC].[dbo].[CompanyFacts_PresentationTopRelation] " _
                                        & "(ParentElement" _
                                        & ", ChildElement" _
                                        & ", TopLevelElement" _
                                        & ", roletitle" _
                                        & ", RepFilingCompanyFactId" _
                                        & ",value" _
                                        & "  ) " _
                                        & "VALUES (@ParentElement" _
                                        & ", @ChildElement" _
                                        & ", @TopLevelElement" _
                                        & ", @roletitle" _
                                        & ", @RepFilingCompanyFactId" _
                                        & ", @Value" _
                                        & ")"
                        Dim result As Object = _remoteServer.executeScalarNew(ReportSubtitle, strSql, LastMessage, SerializeCommand(_detailCommand))
                        _categoryCode = ""
                        _userName = ""
                        _pathKey = ""
                        _machineId = ""
                    Else
                        ' This parsing matches the CalculationTotalLabelRole_54 branch.
                        ' ChildElement and Value come from fields this branch does not assign.
                        _categoryCode = Trim(at.ValueType)
                        _categoryCode = _categoryCode.Substring(_categoryCode.LastIndexOf("""") + 1)
                        _userName = Trim(at.ValueName)
                        _userName = _userName.Substring(_userName.LastIndexOf("""") + 1)
                        _detailCommand.Parameters.Item("@RepFilingCompanyFactId").Value = orderNumber
                        _detailCommand.Parameters.Item("@ParentElement").Value = _userName
                        _detailCommand.Parameters.Item("@ChildElement").Value = _pathKey
                        _detailCommand.Parameters.Item("@TopLevelElement").Value = _categoryCode
                        _detailCommand.Parameters.Item("@roletitle").Value = roleTitle
                        _detailCommand.Parameters.Item("@Value").Value = _machineId

                        Dim strSql As String = "INSERT INTO [WebManagerNYC].[dbo].[CompanyFacts_PresentationTopRelation] " _
                                        & "(ParentElement" _
                                        & ", ChildElement" _
                                        & ", TopLevelElement" _
                                        & ", roletitle" _
                                        & ", RepFilingCompanyFactId" _
                                        & ",value" _
                                        & "  ) " _
                                        & "VALUES (@ParentElement" _
                                        & ", @ChildElement" _
                                        & ", @TopLevelElement" _
                                        & ", @roletitle" _
                                        & ", @RepFilingCompanyFactId" _
                                        & ", @Value" _
                                        & ")"
                        Dim result As Object = _remoteServer.executeScalarNew(ReportSubtitle, strSql, LastMessage, SerializeCommand(_detailCommand))
                    End If
                    ' The reset runs for both kinds of scenario. This is what empties _pathKey and
                    ' _machineId before the next scenario's row.
                    _categoryCode = ""
                    _userName = ""
                    _pathKey = ""
                    _machineId = ""
                Next
            End If
            roleTitle = ""
        Catch ex As Exception
        End Try

    End Sub
    ''' <summary>
    ''' Stores a label as a CompanyFacts row through a stored procedure, at most once per distinct
    ''' plain-text label and form pair within the lifetime of _seenKeys. Any error is shown in a
    ''' message box rather than thrown.
    ''' </summary>
    Private Sub StoreHtmlText(ByVal label As String, ByVal elementId As String, ByVal form As String)

        Try
            Dim suffix As String = ""
            Dim cleanLabel As String = ""
            Dim plainText As String = ""
            ' For this one fixed label, a format suffix is built and removed along with the fixed
            ' text. When form equals DefaultDateFormat, the suffix is DefaultNumberFormat, "_" and
            ' the first character of DefaultDateFormat. Otherwise it is DefaultCurrencyFormat, "_"
            ' and the first character of DefaultNumberFormat.
            If label.Contains("Loans and Leases Receivable, Gross (in $US)") Then
                If (form = DefaultDateFormat) Then
                    suffix = DefaultNumberFormat & "_" & DefaultDateFormat.Substring(0, 1)
                Else
                    suffix = DefaultCurrencyFormat & "_" & DefaultNumberFormat.Substring(0, 1)
                End If
                ' The fixed text is removed once more after Clean, in case cleaning and trimming
                ' left another copy of it.
                cleanLabel = Clean(Trim(label.Replace("Loans and Leases Receivable, Gross (in $US)", " ").Replace(suffix, " "))).Replace("Loans and Leases Receivable, Gross (in $US)", "")
                plainText = CStr(Clean(WebControlCS.UtilHelper.GetHtmlPlainText(cleanLabel)))
            Else
                cleanLabel = Clean(Trim(label))
                plainText = CStr(Clean(WebControlCS.UtilHelper.GetHtmlPlainText(cleanLabel)))
            End If

            ' The key is the trimmed, lower-cased plain text joined to form with "_". The key is
            ' added before the insert, so a later failure still marks the pair as seen and it is
            ' not retried.
            If _seenKeys(CStr(Trim(plainText & "_" & form).ToLower)) Is Nothing Then
                _seenKeys.Add(CStr(Trim(plainText & "_" & form).ToLower), "")

                _lookupCommand.Parameters.Item("@elementid").Value = Trim(elementId)
                _lookupCommand.Parameters.Item("@contextref").Value = Trim(cleanLabel)
                ' form, DefaultDateFormat and DefaultNumberFormat must parse as numbers. Otherwise
                ' CDbl throws and the error box is shown.
                _lookupCommand.Parameters.Item("@form").Value = CDbl(form).ToString
                _lookupCommand.Parameters.Item("@repfilingid").Value = 0
                _lookupCommand.Parameters.Item("@periodtype").Value = CDbl(DefaultDateFormat).ToString
                _lookupCommand.Parameters.Item("@balance").Value = CDbl(DefaultNumberFormat).ToString
                _lookupCommand.Parameters.Item("@dateinstant").Value = Trim(plainText)
                ' The stored procedure name is sent as the command text. The cleaned label goes in
                ' @contextref and its plain-text form in @dateinstant.
                Dim procName As String = "sp_InsertIntoCompanyFacts"
                Dim result As Object = _remoteServer.ExecuteNonQueryNew(ReportSubtitle, procName, LastMessage, SerializeCommand(_lookupCommand))
            End If

        Catch ex As Exception
            MsgBox("Error While create view Panel" & ex.ToString, MsgBoxStyle.Critical)
        End Try

    End Sub
    ''' <summary>
    ''' Joins the carriage-return-separated pieces of items, keeping each piece only if it is not
    ''' already found anywhere in the text built so far. For example, "a", CR, "b", CR, "a" gives
    ''' "a", CR, "b".
    ''' </summary>
    Public Function RemoveDuplicates(ByVal items As String) As String
        Dim noDupsList As New StringBuilder
        Dim tmp As Array = Split(items, Chr(13))
        For y As Integer = 0 To tmp.Length - 1
            ' The check is a substring search, not an equality test, so a piece that occurs inside
            ' an earlier kept piece is dropped too. An empty piece is always dropped, because
            ' IndexOf of "" returns 0.
            If noDupsList.ToString.IndexOf(CStr(tmp(y))) = -1 Then
                noDupsList.Append(CStr(tmp(y)) & Chr(13))
            End If
        Next
        ' This removes the final carriage return. If nothing was kept, for example when items is
        ' empty, LastIndexOf returns -1 and Substring throws.
        Return noDupsList.ToString.Substring(0, noDupsList.ToString.LastIndexOf(Chr(13)))
    End Function
    ''' <summary>
    ''' Returns the first carriage-return-separated line that contains the character "2", with every
    ''' "SummationItem" replaced by "TotalLabel". "NonSummationItem" therefore becomes
    ''' "NonTotalLabel". When no line matches, the result is "".
    ''' </summary>
    Private Function ExtractFirstMatch(ByVal text As String) As String
        Dim match As String
        Dim source As String = text
        Dim lines() As String = source.Split(ChrW(13))
        For Each line As String In lines
            If (line.ToLower.Contains("2")) Then
                match = line.Replace("SummationItem", "TotalLabel")
                Return match
            End If
        Next
        match = ""
        Return match
    End Function
    ''' <summary>
    ''' Returns the cleaned dateinstant of the first CompanyFacts_Presentation row whose elementid
    ''' matches, or "" when none does. When several rows share the elementid, only the first
    ''' returned row counts.
    ''' </summary>
    Private Function LookupFirstValue(ByVal elementId As String) As String
        Dim value As String
        Dim rows As Object = RowSelector2.Select(_dataSet.Tables("CompanyFacts_Presentation"), " elementid='" & ToStr(elementId) & "'")
        If rows.Length > 0 Then
            value = CStr(Clean(rows(0).Item("dateinstant")))
        Else
            value = ""

        End If
        Return value
    End Function
    ''' <summary>
    ''' True when at least one CompanyFacts row has this elementid.
    ''' </summary>
    Private Function HasLookupValue(ByVal elementId As String) As Boolean
        Dim found As Boolean
        If RowSelector2.Select(_dataSet.Tables("CompanyFacts"), " elementid='" & ToStr(elementId) & "'").Length > 0 Then
            found = True
        Else
            found = False
        End If
        Return found
    End Function
    ''' <summary>
    ''' Returns the periodtype column of the first matching CompanyFacts row, or "".
    ''' SaveScenarioValues searches this value for the date and monetary type names to choose how a
    ''' fact value is formatted.
    ''' </summary>
    Private Function LookupValueByName(ByVal elementId As String) As String
        Dim value As String
        Dim rows As Object = RowSelector2.Select(_dataSet.Tables("CompanyFacts"), " elementid='" & ToStr(elementId) & "'")

        If rows.Length > 0 Then
            value = CStr(Clean(rows(0).Item("periodtype")))
        Else
            value = ""

        End If
        Return value
    End Function
    ''' <summary>
    ''' Returns the contextref column of the first matching CompanyFacts row, or "" when there is
    ''' none.
    ''' </summary>
    Private Function LookupValueByCode(ByVal elementId As String) As String
        Dim value As String

        Dim rows As Object = RowSelector2.Select(_dataSet.Tables("CompanyFacts"), " elementid='" & ToStr(elementId) & "'")

        If rows.Length > 0 Then
            value = CStr(Clean(rows(0).Item("contextref")))
        Else
            value = ""

        End If
        Return value
    End Function
    ''' <summary>
    ''' Works like LookupValueByCode but reads contextref from CompanyFacts_Presentation instead of
    ''' CompanyFacts.
    ''' </summary>
    Private Function LookupValueByKey(ByVal elementId As String) As String
        Dim value As String

        Dim rows As Object = RowSelector2.Select(_dataSet.Tables("CompanyFacts_Presentation"), " elementid='" & ToStr(elementId) & "'")
        If rows.Length > 0 Then
            value = CStr(Clean(rows(0).Item("contextref")))
        Else
            value = ""

        End If
        Return value
    End Function
    ''' <summary>
    ''' Matches on elementid and on form through LIKE rather than equality, and returns the
    ''' contextref of the first matching CompanyFacts row or "".
    ''' </summary>
    Private Function LookupValueByPair(ByVal elementId As String, ByVal form As String) As String
        Dim table As DataTable = _dataSet.Tables("CompanyFacts")
        Dim value As String

        Dim rows As Object = RowSelector2.Select(table, " elementid='" & ToStr(elementId) & "' and form like '" & ToStr(form) & "'")
        If rows.Length > 0 Then
            value = CStr(Clean(rows(0).Item("contextref")))
        Else
            value = ""

        End If
        Return value
    End Function
    ''' <summary>
    ''' Uses the same elementid and form filter as LookupValueByPair but returns periodtype.
    ''' </summary>
    Private Function LookupValueByPairAlt(ByVal elementId As String, ByVal form As String) As String
        Dim table As DataTable = _dataSet.Tables("CompanyFacts")
        Dim value As String

        Dim rows As Object = RowSelector2.Select(table, " elementid='" & ToStr(elementId) & "' and form like '" & ToStr(form) & "'")
        If rows.Length > 0 Then
            value = CStr(Clean(rows(0).Item("periodtype")))
        Else
            value = ""

        End If
        Return value
    End Function
    ''' <summary>
    ''' Returns the text between the first and second carriage returns, which is element 1 of the
    ''' split. For example, "a", CR, "b", CR, "c" gives "b". Input with no carriage return gives "".
    ''' </summary>
    Private Function GetFirstSegment(ByVal text As String) As String
        Dim source As String = text
        Dim parts() As String = source.Split(ChrW(13))
        If parts.Length >= 2 Then
            GetFirstSegment = parts(1)
        Else
            GetFirstSegment = ""
        End If
        Return GetFirstSegment
    End Function
    ''' <summary>
    ''' Hands out an id per key within a role title, and keeps them in _settingsTable for later
    ''' calls. The first key seen for a role gets "ID_". Each new key after that gets the entry
    ''' count plus one followed by "ID_", so the second key gets "2ID_" and the third "3ID_". A
    ''' repeated key returns its stored id.
    ''' </summary>
    Private Function GetOrCreateCachedId(ByVal roleTitle As String, ByVal key As String) As String

        If Not _settingsTable.ContainsKey(roleTitle) Then
            Dim entries As Hashtable = New Hashtable
            entries.Add(key, "ID_")
            _settingsTable.Add(roleTitle, entries)
            Dim sql As String = "SELECT * FROM wfsavedlinkbases WHERE roletitle = @roletitle"
            Dim roleCommand As New OleDbCommand()
            roleCommand.Parameters.AddWithValue("@roletitle", ToStr(roleTitle))
            ' This query runs only the first time a role title is seen, and its result is not
            ' used. If LastMessage is non-empty afterwards, it is shown to the user, but the id is
            ' still returned.
            Dim ds = _remoteServer.ExecuteNonQueryNew(ReportSubtitle, sql, LastMessage, SerializeCommand(roleCommand))
            If CStr(LastMessage) <> "" Then
                Dim r As DialogResult = MessageBox.Show(LastMessage)
            End If
            GetOrCreateCachedId = "ID_"
        Else
            Dim entries As Hashtable = CType(_settingsTable.Item(roleTitle), Hashtable)
            If entries.Item(key) IsNot Nothing Then
                GetOrCreateCachedId = CStr(entries.Item(key))
            Else
                Dim newId As String
                ' Entries are only ever added, never removed, so Count plus one gives a number not
                ' yet used within this role.
                Dim counter As Integer = entries.Count + 1
                newId = counter.ToString & "ID_"
                entries.Add(key, newId)
                _settingsTable.Item(roleTitle) = entries
                GetOrCreateCachedId = newId
            End If
        End If
    End Function
    ''' <summary>
    ''' Works like GetOrCreateCachedId but keeps its entries in _auditTable. The first key for a
    ''' role gets "id_", and later new keys get the bare count plus one, for example "2", then "3".
    ''' </summary>
    Private Function GetOrCreateCachedName(ByVal roleTitle As String, ByVal key As String) As String
        If Not _auditTable.ContainsKey(roleTitle) Then
            Dim entries As Hashtable = New Hashtable
            entries.Add(key, "id_")
            _auditTable.Add(roleTitle, entries)
            Dim sql As String = "SELECT * FROM wfsavedlinkbases WHERE roletitle = @roletitle"
            Dim roleCommand As New OleDbCommand()
            roleCommand.Parameters.AddWithValue("@roletitle", ToStr(roleTitle))
            Dim ds = _remoteServer.ExecuteNonQueryNew(ReportSubtitle, sql, LastMessage, SerializeCommand(roleCommand))
            If CStr(LastMessage) <> "" Then
                Dim r As DialogResult = MessageBox.Show(LastMessage)
            End If
            Return "id_"
        Else
            Dim entries As Hashtable = CType(_auditTable.Item(roleTitle), Hashtable)


            If entries.Item(key) IsNot Nothing Then

                GetOrCreateCachedName = CStr(entries.Item(key))
            Else
                Dim newId As String
                ' The number is the entry count after earlier additions, so the ids stay unique
                ' within the role.
                Dim counter As Integer = entries.Count + 1
                newId = counter.ToString
                entries.Add(key, newId)
                _auditTable.Item(roleTitle) = entries
                GetOrCreateCachedName = newId
            End If
        End If
    End Function

End Class
