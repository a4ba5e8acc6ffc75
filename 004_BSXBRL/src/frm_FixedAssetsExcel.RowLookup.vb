Imports App

Partial Public Class frm_FixedAssetsExcel
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Resolves an element name and a tag name into two ByRef outputs, a form name and a form type,
    ''' by searching FixedAssetData tables with DataTable.Select. Every path assigns both outputs
    ''' before returning, so the caller never keeps values its own variables held before the call.
    ''' On a match, the form name comes from the same column of the first matching row in every
    ''' case. The type is one of two fixed strings or empty, and it is set by the tag case, not read
    ''' from the row. No match, an unknown tag or any exception gives two empty strings.
    ''' </summary>
    Private Sub LookupRowValue(ByVal strElementName As String, ByVal strTagName As String, ByVal strStaticOrDyanamic As String, ByRef strOutFormName As String, ByRef strOutFormTyp As String)

        ' The element name chooses which of two lookup sets runs. In this set, many cases use
        ' fixed filter text that ignores strElementName. In the set under Else, every filter is
        ' built around the name.
        If strElementName = ManifestDataHolder.GetString2(46429) Then
            Try
                ' Each tag case passes its own ManifestKeyHolder key to pick the table it
                ' searches. Changing a key in one case does not affect the others.
                Select Case strTagName
                    Case ManifestDataHolder.GetString2(46634)
                        ' The filter is the element name between two fixed pieces of filter text.
                        ' A name that breaks the filter syntax makes Select throw, and the Catch
                        ' below turns that into two empty outputs. Only the first returned row is
                        ' used, because Exit Sub leaves as soon as the outputs are set.
                        For Each drw As DataRow In FixedAssetData.Tables(ManifestKeyHolder.GetInt(287844)).Select(ManifestDataHolder.GetString2(45226) & strElementName & ManifestDataHolder.GetString2(12688))
                            strOutFormName = CStr(drw(ManifestDataHolder.GetString2(25774)))
                            strOutFormTyp = ManifestDataHolder.GetString2(45917)
                            Exit Sub
                        Next
                        ' This is reached only when Select returned no rows. Both outputs are
                        ' cleared so that a miss reads as empty.
                        strOutFormName = ""
                        strOutFormTyp = ""
                    ' This case and the next leave the type empty even on a match. A caller can
                    ' then tell a hit from a miss only by a non-empty form name.
                    Case ManifestDataHolder.GetString2(46671)
                        For Each drw As DataRow In FixedAssetData.Tables(ManifestKeyHolder.GetInt(287856)).Select(ManifestDataHolder.GetString2(46690) & strElementName & ManifestDataHolder.GetString2(46729))
                            strOutFormName = CStr(drw(ManifestDataHolder.GetString2(25774)))
                            strOutFormTyp = ""
                            Exit Sub
                        Next
                        strOutFormName = ""
                        strOutFormTyp = ""
                    ' This uses the same closing filter text as the case above but a different
                    ' leading part, so it matches rows on a different condition.
                    Case ManifestDataHolder.GetString2(46756)
                        For Each drw As DataRow In FixedAssetData.Tables(ManifestKeyHolder.GetInt(287868)).Select(ManifestDataHolder.GetString2(46777) & strElementName & ManifestDataHolder.GetString2(46729))
                            strOutFormName = CStr(drw(ManifestDataHolder.GetString2(25774)))
                            strOutFormTyp = ""
                            Exit Sub
                        Next
                        strOutFormName = ""
                        strOutFormTyp = ""
                    ' This uses the same filter text as the first case, but a match sets the other
                    ' of the two type strings.
                    Case ManifestDataHolder.GetString2(46818)
                        For Each drw As DataRow In FixedAssetData.Tables(ManifestKeyHolder.GetInt(287880)).Select(ManifestDataHolder.GetString2(45226) & strElementName & ManifestDataHolder.GetString2(12688))
                            strOutFormName = CStr(drw(ManifestDataHolder.GetString2(25774)))
                            strOutFormTyp = ManifestDataHolder.GetString2(46394)
                            Exit Sub
                        Next
                        strOutFormName = ""
                        strOutFormTyp = ""
                    Case ManifestDataHolder.GetString2(46857)
                        ' The filter here is fixed text with nothing taken from strElementName, so
                        ' the result depends only on what the table holds. The same fixed filter
                        ' appears again in a later case under a different table key.
                        For Each drw As DataRow In FixedAssetData.Tables(ManifestKeyHolder.GetInt(287892)).Select(ManifestDataHolder.GetString2(46888))
                            strOutFormName = CStr(drw(ManifestDataHolder.GetString2(25774)))
                            strOutFormTyp = ManifestDataHolder.GetString2(45917)
                            Exit Sub
                        Next
                        strOutFormName = ""
                        strOutFormTyp = ""
                    Case ManifestDataHolder.GetString2(46977)
                        For Each drw As DataRow In FixedAssetData.Tables(ManifestKeyHolder.GetInt(287904)).Select(ManifestDataHolder.GetString2(47012))
                            strOutFormName = CStr(drw(ManifestDataHolder.GetString2(25774)))
                            strOutFormTyp = ""
                            Exit Sub
                        Next
                        strOutFormName = ""
                        strOutFormTyp = ""
                    Case ManifestDataHolder.GetString2(47103)
                        For Each drw As DataRow In FixedAssetData.Tables(ManifestKeyHolder.GetInt(287916)).Select(ManifestDataHolder.GetString2(47124))
                            strOutFormName = CStr(drw(ManifestDataHolder.GetString2(25774)))
                            strOutFormTyp = ""
                            Exit Sub
                        Next
                        strOutFormName = ""
                        strOutFormTyp = ""
                    Case ManifestDataHolder.GetString2(47251)
                        For Each drw As DataRow In FixedAssetData.Tables(ManifestKeyHolder.GetInt(287928)).Select(ManifestDataHolder.GetString2(47270))
                            strOutFormName = CStr(drw(ManifestDataHolder.GetString2(25774)))
                            strOutFormTyp = ""
                            Exit Sub
                        Next
                        strOutFormName = ""
                        strOutFormTyp = ""
                    Case ManifestDataHolder.GetString2(47385)
                        ' This fixed filter is reused by a later case that reads another table key
                        ' and returns the other type string.
                        For Each drw As DataRow In FixedAssetData.Tables(ManifestKeyHolder.GetInt(287940)).Select(ManifestDataHolder.GetString2(47396))
                            strOutFormName = CStr(drw(ManifestDataHolder.GetString2(25774)))
                            strOutFormTyp = ManifestDataHolder.GetString2(45917)
                            Exit Sub
                        Next
                        strOutFormName = ""
                        strOutFormTyp = ""
                    Case ManifestDataHolder.GetString2(47457)
                        For Each drw As DataRow In FixedAssetData.Tables(ManifestKeyHolder.GetInt(287952)).Select(ManifestDataHolder.GetString2(47468))
                            strOutFormName = CStr(drw(ManifestDataHolder.GetString2(25774)))
                            strOutFormTyp = ""
                            Exit Sub
                        Next
                        strOutFormName = ""
                        strOutFormTyp = ""
                    Case ManifestDataHolder.GetString2(47531)
                        For Each drw As DataRow In FixedAssetData.Tables(ManifestKeyHolder.GetInt(287964)).Select(ManifestDataHolder.GetString2(47542))
                            strOutFormName = CStr(drw(ManifestDataHolder.GetString2(25774)))
                            strOutFormTyp = ""
                            Exit Sub
                        Next
                        strOutFormName = ""
                        strOutFormTyp = ""
                    Case ManifestDataHolder.GetString2(47625)
                        For Each drw As DataRow In FixedAssetData.Tables(ManifestKeyHolder.GetInt(287976)).Select(ManifestDataHolder.GetString2(47396))
                            strOutFormName = CStr(drw(ManifestDataHolder.GetString2(25774)))
                            strOutFormTyp = ManifestDataHolder.GetString2(46394)
                            Exit Sub
                        Next
                        strOutFormName = ""
                        strOutFormTyp = ""
                    Case ManifestDataHolder.GetString2(47652)
                        For Each drw As DataRow In FixedAssetData.Tables(ManifestKeyHolder.GetInt(287988)).Select(ManifestDataHolder.GetString2(46888))
                            strOutFormName = CStr(drw(ManifestDataHolder.GetString2(25774)))
                            strOutFormTyp = ManifestDataHolder.GetString2(46394)
                            Exit Sub
                        Next
                        strOutFormName = ""
                        strOutFormTyp = ""
                    ' The first row that Select returns sets both outputs with this case's fixed
                    ' type, and Exit Sub leaves before any later row is read.
                    Case ManifestDataHolder.GetString2(47685)
                        For Each drw As DataRow In FixedAssetData.Tables(ManifestKeyHolder.GetInt(288000)).Select(ManifestDataHolder.GetString2(47728))
                            If TextNormalizer.Normalize(StringConverter2.AsString(strStaticOrDyanamic)) = ManifestDataHolder.GetString2(47763) Then
                                strOutFormName = CStr(drw(ManifestDataHolder.GetString2(25774)))
                                strOutFormTyp = ManifestDataHolder.GetString2(46394)
                                Exit Sub
                            End If
                            strOutFormName = CStr(drw(ManifestDataHolder.GetString2(25774)))
                            strOutFormTyp = ManifestDataHolder.GetString2(46394)
                            Exit Sub
                        Next
                        strOutFormName = ""
                        strOutFormTyp = ""
                    Case ManifestDataHolder.GetString2(47778)
                        For Each drw As DataRow In FixedAssetData.Tables(ManifestKeyHolder.GetInt(288016)).Select(ManifestDataHolder.GetString2(47728))
                            If TextNormalizer.Normalize(StringConverter2.AsString(strStaticOrDyanamic)) = ManifestDataHolder.GetString2(47763) Then
                                strOutFormName = CStr(drw(ManifestDataHolder.GetString2(25774)))
                                strOutFormTyp = ManifestDataHolder.GetString2(45917)
                                Exit Sub
                            End If
                            strOutFormName = CStr(drw(ManifestDataHolder.GetString2(25774)))
                            strOutFormTyp = ManifestDataHolder.GetString2(45917)
                            Exit Sub
                        Next
                        strOutFormName = ""
                        strOutFormTyp = ""
                    ' A tag that matches none of the cases clears both outputs.
                    Case Else
                        strOutFormName = ""
                        strOutFormTyp = ""
                End Select
            Catch ex As Exception
                ' Any failure in the lookup ends up here and clears both outputs. Examples are a
                ' table key out of range, a filter that does not parse, or a DBNull form-name cell
                ' that CStr cannot convert.
                strOutFormName = ""
                strOutFormTyp = ""
            End Try

        Else
            ' In this set every filter embeds strElementName, and several cases fall back through
            ' up to three tables in turn.
            Try
                Select Case strTagName
                    Case ManifestDataHolder.GetString2(46634)
                        ' The closing filter text differs from the same tag's case in the other
                        ' set. The same tag can therefore match different rows depending on which
                        ' set the element name selected.
                        For Each drw As DataRow In FixedAssetData.Tables(ManifestKeyHolder.GetInt(288032)).Select(ManifestDataHolder.GetString2(45226) & strElementName & ManifestDataHolder.GetString2(47821))
                            strOutFormName = CStr(drw(ManifestDataHolder.GetString2(25774)))
                            strOutFormTyp = ManifestDataHolder.GetString2(45917)
                            Exit Sub
                        Next
                        strOutFormName = ""
                        strOutFormTyp = ""
                    Case ManifestDataHolder.GetString2(46671)
                        For Each drw As DataRow In FixedAssetData.Tables(ManifestKeyHolder.GetInt(288044)).Select(ManifestDataHolder.GetString2(46690) & strElementName & ManifestDataHolder.GetString2(47834))
                            strOutFormName = CStr(drw(ManifestDataHolder.GetString2(25774)))
                            strOutFormTyp = ""
                            Exit Sub
                        Next
                        strOutFormName = ""
                        strOutFormTyp = ""
                    Case ManifestDataHolder.GetString2(46756)
                        For Each drw As DataRow In FixedAssetData.Tables(ManifestKeyHolder.GetInt(288056)).Select(ManifestDataHolder.GetString2(46777) & strElementName & ManifestDataHolder.GetString2(47834))
                            strOutFormName = CStr(drw(ManifestDataHolder.GetString2(25774)))
                            strOutFormTyp = ""
                            Exit Sub
                        Next
                        strOutFormName = ""
                        strOutFormTyp = ""
                    Case ManifestDataHolder.GetString2(46818)
                        For Each drw As DataRow In FixedAssetData.Tables(ManifestKeyHolder.GetInt(288068)).Select(ManifestDataHolder.GetString2(45226) & strElementName & ManifestDataHolder.GetString2(47821))
                            strOutFormName = CStr(drw(ManifestDataHolder.GetString2(25774)))
                            strOutFormTyp = ManifestDataHolder.GetString2(46394)
                            Exit Sub
                        Next
                        strOutFormName = ""
                        strOutFormTyp = ""
                    Case ManifestDataHolder.GetString2(46857)
                        ' This case tries three tables in order, each with its own leading filter
                        ' text around the name. The first table that yields a row wins, and later
                        ' tables are not queried. For example, if the first table has no match and
                        ' the second has one, the form name comes from the second table's row and
                        ' the type is the same fixed string.
                        For Each drw As DataRow In FixedAssetData.Tables(ManifestKeyHolder.GetInt(288080)).Select(ManifestDataHolder.GetString2(47871) & strElementName & ManifestDataHolder.GetString2(12688))
                            strOutFormName = CStr(drw(ManifestDataHolder.GetString2(25774)))
                            strOutFormTyp = ManifestDataHolder.GetString2(45917)
                            Exit Sub
                        Next
                        ' This is reached only when the first table returned no rows.
                        For Each drw As DataRow In FixedAssetData.Tables(ManifestKeyHolder.GetInt(288088)).Select(ManifestDataHolder.GetString2(47934) & strElementName & ManifestDataHolder.GetString2(12688))
                            strOutFormName = CStr(drw(ManifestDataHolder.GetString2(25774)))
                            strOutFormTyp = ManifestDataHolder.GetString2(45917)
                            Exit Sub
                        Next
                        ' This is the last fallback. If it also finds nothing, the outputs are
                        ' cleared just below.
                        For Each drw As DataRow In FixedAssetData.Tables(ManifestKeyHolder.GetInt(288096)).Select(ManifestDataHolder.GetString2(414599) & strElementName & ManifestDataHolder.GetString2(12688))
                            strOutFormName = CStr(drw(ManifestDataHolder.GetString2(25774)))
                            strOutFormTyp = ManifestDataHolder.GetString2(45917)
                            Exit Sub
                        Next
                        strOutFormName = ""
                        strOutFormTyp = ""
                    Case ManifestDataHolder.GetString2(46977)
                        ' This is the same three-table fallback as above, but the type stays empty
                        ' on any match.
                        For Each drw As DataRow In FixedAssetData.Tables(ManifestKeyHolder.GetInt(288108)).Select(ManifestDataHolder.GetString2(47997) & strElementName & ManifestDataHolder.GetString2(46729))
                            strOutFormName = CStr(drw(ManifestDataHolder.GetString2(25774)))
                            strOutFormTyp = ""
                            Exit Sub
                        Next
                        For Each drw As DataRow In FixedAssetData.Tables(ManifestKeyHolder.GetInt(288116)).Select(ManifestDataHolder.GetString2(48038) & strElementName & ManifestDataHolder.GetString2(46729))
                            strOutFormName = CStr(drw(ManifestDataHolder.GetString2(25774)))
                            strOutFormTyp = ""
                            Exit Sub
                        Next
                        For Each drw As DataRow In FixedAssetData.Tables(ManifestKeyHolder.GetInt(288124)).Select(ManifestDataHolder.GetString2(414686) & strElementName & ManifestDataHolder.GetString2(46729))
                            strOutFormName = CStr(drw(ManifestDataHolder.GetString2(25774)))
                            strOutFormTyp = ""
                            Exit Sub
                        Next
                        strOutFormName = ""
                        strOutFormTyp = ""
                    Case ManifestDataHolder.GetString2(47103)
                        ' This is another three-table fallback with its own three leading filter
                        ' texts. As with the others, the first table that returns a row decides
                        ' the result.
                        For Each drw As DataRow In FixedAssetData.Tables(ManifestKeyHolder.GetInt(288136)).Select(ManifestDataHolder.GetString2(48079) & strElementName & ManifestDataHolder.GetString2(46729))
                            strOutFormName = CStr(drw(ManifestDataHolder.GetString2(25774)))
                            strOutFormTyp = ""
                            Exit Sub
                        Next
                        For Each drw As DataRow In FixedAssetData.Tables(ManifestKeyHolder.GetInt(288144)).Select(ManifestDataHolder.GetString2(48156) & strElementName & ManifestDataHolder.GetString2(46729))
                            strOutFormName = CStr(drw(ManifestDataHolder.GetString2(25774)))
                            strOutFormTyp = ""
                            Exit Sub
                        Next
                        For Each drw As DataRow In FixedAssetData.Tables(ManifestKeyHolder.GetInt(288152)).Select(ManifestDataHolder.GetString2(414751) & strElementName & ManifestDataHolder.GetString2(46729))
                            strOutFormName = CStr(drw(ManifestDataHolder.GetString2(25774)))
                            strOutFormTyp = ""
                            Exit Sub
                        Next
                        strOutFormName = ""
                        strOutFormTyp = ""
                    Case ManifestDataHolder.GetString2(47251)
                        For Each drw As DataRow In FixedAssetData.Tables(ManifestKeyHolder.GetInt(288164)).Select(ManifestDataHolder.GetString2(48233) & strElementName & ManifestDataHolder.GetString2(46729))
                            strOutFormName = CStr(drw(ManifestDataHolder.GetString2(25774)))
                            strOutFormTyp = ""
                            Exit Sub
                        Next
                        For Each drw As DataRow In FixedAssetData.Tables(ManifestKeyHolder.GetInt(288172)).Select(ManifestDataHolder.GetString2(48298) & strElementName & ManifestDataHolder.GetString2(46729))
                            strOutFormName = CStr(drw(ManifestDataHolder.GetString2(25774)))
                            strOutFormTyp = ""
                            Exit Sub
                        Next
                        For Each drw As DataRow In FixedAssetData.Tables(ManifestKeyHolder.GetInt(288180)).Select(ManifestDataHolder.GetString2(414852) & strElementName & ManifestDataHolder.GetString2(46729))
                            strOutFormName = CStr(drw(ManifestDataHolder.GetString2(25774)))
                            strOutFormTyp = ""
                            Exit Sub
                        Next
                        strOutFormName = ""
                        strOutFormTyp = ""
                    Case ManifestDataHolder.GetString2(47385)
                        ' This searches a single table. The tag case further down that uses the
                        ' same leading text searches under another key and returns the other type.
                        For Each drw As DataRow In FixedAssetData.Tables(ManifestKeyHolder.GetInt(288192)).Select(ManifestDataHolder.GetString2(48363) & strElementName & ManifestDataHolder.GetString2(12688))
                            strOutFormName = CStr(drw(ManifestDataHolder.GetString2(25774)))
                            strOutFormTyp = ManifestDataHolder.GetString2(45917)
                            Exit Sub
                        Next
                        strOutFormName = ""
                        strOutFormTyp = ""
                    Case ManifestDataHolder.GetString2(47457)
                        For Each drw As DataRow In FixedAssetData.Tables(ManifestKeyHolder.GetInt(288204)).Select(ManifestDataHolder.GetString2(48422) & strElementName & ManifestDataHolder.GetString2(46729))
                            strOutFormName = CStr(drw(ManifestDataHolder.GetString2(25774)))
                            strOutFormTyp = ""
                            Exit Sub
                        Next
                        strOutFormName = ""
                        strOutFormTyp = ""
                    Case ManifestDataHolder.GetString2(47531)
                        For Each drw As DataRow In FixedAssetData.Tables(ManifestKeyHolder.GetInt(288216)).Select(ManifestDataHolder.GetString2(48459) & strElementName & ManifestDataHolder.GetString2(46729))
                            strOutFormName = CStr(drw(ManifestDataHolder.GetString2(25774)))
                            strOutFormTyp = ""
                            Exit Sub
                        Next
                        strOutFormName = ""
                        strOutFormTyp = ""
                    Case ManifestDataHolder.GetString2(47625)
                        For Each drw As DataRow In FixedAssetData.Tables(ManifestKeyHolder.GetInt(288228)).Select(ManifestDataHolder.GetString2(48363) & strElementName & ManifestDataHolder.GetString2(12688))
                            strOutFormName = CStr(drw(ManifestDataHolder.GetString2(25774)))
                            strOutFormTyp = ManifestDataHolder.GetString2(46394)
                            Exit Sub
                        Next
                        strOutFormName = ""
                        strOutFormTyp = ""
                    Case ManifestDataHolder.GetString2(47652)
                        ' This uses the same three leading filter texts as the earlier three-table
                        ' case, in the same order, but returns the other type string.
                        For Each drw As DataRow In FixedAssetData.Tables(ManifestKeyHolder.GetInt(288240)).Select(ManifestDataHolder.GetString2(47871) & strElementName & ManifestDataHolder.GetString2(12688))
                            strOutFormName = CStr(drw(ManifestDataHolder.GetString2(25774)))
                            strOutFormTyp = ManifestDataHolder.GetString2(46394)
                            Exit Sub
                        Next
                        For Each drw As DataRow In FixedAssetData.Tables(ManifestKeyHolder.GetInt(288248)).Select(ManifestDataHolder.GetString2(47934) & strElementName & ManifestDataHolder.GetString2(12688))
                            strOutFormName = CStr(drw(ManifestDataHolder.GetString2(25774)))
                            strOutFormTyp = ManifestDataHolder.GetString2(46394)
                            Exit Sub
                        Next
                        For Each drw As DataRow In FixedAssetData.Tables(ManifestKeyHolder.GetInt(288256)).Select(ManifestDataHolder.GetString2(414599) & strElementName & ManifestDataHolder.GetString2(12688))
                            strOutFormName = CStr(drw(ManifestDataHolder.GetString2(25774)))
                            strOutFormTyp = ManifestDataHolder.GetString2(46394)
                            Exit Sub
                        Next
                        strOutFormName = ""
                        strOutFormTyp = ""
                    Case ManifestDataHolder.GetString2(47685)
                        ' Unlike the same tag's case in the first set, this filter includes the
                        ' element name. The first returned row settles both outputs.
                        For Each drw As DataRow In FixedAssetData.Tables(ManifestKeyHolder.GetInt(288268)).Select(ManifestDataHolder.GetString2(45226) & strElementName & ManifestDataHolder.GetString2(48516))
                            If TextNormalizer.Normalize(StringConverter2.AsString(strStaticOrDyanamic)) = ManifestDataHolder.GetString2(47763) Then
                                strOutFormName = CStr(drw(ManifestDataHolder.GetString2(25774)))
                                strOutFormTyp = ManifestDataHolder.GetString2(46394)
                                Exit Sub
                            End If
                            strOutFormName = CStr(drw(ManifestDataHolder.GetString2(25774)))
                            strOutFormTyp = ManifestDataHolder.GetString2(46394)
                            Exit Sub
                        Next
                        strOutFormName = ""
                        strOutFormTyp = ""
                    Case ManifestDataHolder.GetString2(47778)
                        For Each drw As DataRow In FixedAssetData.Tables(ManifestKeyHolder.GetInt(288284)).Select(ManifestDataHolder.GetString2(45226) & strElementName & ManifestDataHolder.GetString2(48516))
                            If TextNormalizer.Normalize(StringConverter2.AsString(strStaticOrDyanamic)) = ManifestDataHolder.GetString2(47763) Then
                                strOutFormName = CStr(drw(ManifestDataHolder.GetString2(25774)))
                                strOutFormTyp = ManifestDataHolder.GetString2(45917)
                                Exit Sub
                            End If
                            strOutFormName = CStr(drw(ManifestDataHolder.GetString2(25774)))
                            strOutFormTyp = ManifestDataHolder.GetString2(45917)
                            Exit Sub
                        Next
                        strOutFormName = ""
                        strOutFormTyp = ""
                    Case Else
                        strOutFormName = ""
                        strOutFormTyp = ""
                End Select
            Catch ex As Exception
                ' As in the first set, any exception leaves both outputs empty.
                strOutFormName = ""
                strOutFormTyp = ""
            End Try

        End If

    End Sub

    ''' <summary>
    ''' Builds a two-entry list of text for one key by running two scalar queries on ReportServer.
    ''' LoadFixedAssets calls this once for each row it exports and reads entries from the result by
    ''' position. The shape of the list matters to that caller as much as its contents.
    ''' </summary>
    Private Function LoadLookupList(ByVal strCondition As String) As ArrayList

        ' The connection is set up outside the Try, so an exception here reaches the caller. In
        ' LoadFixedAssets that is the outer Catch, which ends the export for all remaining rows.
        ' The connection is initialised again on every call.
        ReportServer.InitialiseConn(AppSettings.ReportSubtitle, AppSettings.ReportFileName & AppSettings.UserName & ManifestDataHolder.GetString2(45517), AppPaths2.StartupPath(), ManifestKeyHolder.GetInt(288296))

        Dim lookupList As ArrayList = Nothing
        Dim firstQuery As String = ""
        Dim secondQuery As String = ""
        Dim firstValue As String = ""
        Dim secondValue As String = ""

        Try
            ' AppSettings.DefaultDateFormat chooses the query pair. If it equals neither value,
            ' both queries stay empty strings and are passed to executeScalarNew as they are.
            If AppSettings.DefaultDateFormat = ManifestDataHolder.GetString2(42025) Then
                firstQuery = ManifestDataHolder.GetString2(48525) & strCondition & ManifestDataHolder.GetString2(12688)
                secondQuery = ManifestDataHolder.GetString2(48620) & strCondition & ManifestDataHolder.GetString2(12688)
            ElseIf AppSettings.DefaultDateFormat = ManifestDataHolder.GetString2(108612) Then
                firstQuery = ManifestDataHolder.GetString2(48721) & strCondition & ManifestDataHolder.GetString2(12688)
                secondQuery = ManifestDataHolder.GetString2(48851) & strCondition & ManifestDataHolder.GetString2(12688)
            End If

            ' Both queries run on every call, even when the first returns Nothing.
            Dim firstResult As Object = ReportServer.executeScalarNew(AppSettings.ReportSubtitle, firstQuery, AppSettings.LastMessage, Nothing)
            Dim secondResult As Object = ReportServer.executeScalarNew(AppSettings.ReportSubtitle, secondQuery, AppSettings.LastMessage, Nothing)

            ' Values are taken only when the first result is not Nothing. If the first result is
            ' Nothing, the second result is ignored and both entries stay empty. A DBNull in
            ' either result makes CStr throw. If the first converts and the second throws,
            ' firstValue keeps its text and secondValue stays empty.
            If firstResult IsNot Nothing Then
                firstValue = CStr(firstResult)
                secondValue = CStr(secondResult)
            End If

        Catch ex As Exception
        End Try
        ' The list always holds two entries, also when a query failed.
        Dim values As New ArrayList
        ' The list is built after the Try, so it always holds exactly two entries whatever the
        ' queries did. An empty string stands for a missing or failed value.
        values.Add(firstValue)
        values.Add(secondValue)
        lookupList = values

        Return lookupList

    End Function

    ''' <summary>
    ''' Runs one non-query on the given server, with the statement chosen from AppSettings, and
    ''' returns the call's result, or Nothing if anything fails. LoadFixedAssets calls it once
    ''' before its row loop and ignores the returned value.
    ''' </summary>
    Private Function ExecuteNonQueryCommand(ByVal server As RemoteClass.RemoteServer) As Object
        Dim result As Object = Nothing
        Try
            Dim strQuery As String = ""
            ' Command is a form-level field. It is replaced with a new OleDbCommand on each call,
            ' before the statement is chosen, so the replacement happens even when execution later
            ' fails.
            Command = New OleDbCommand
            ' DefaultDateFormat is checked first, and the ProviderName values are compared only
            ' when it does not match. Only the first branch appends FilePath, so FilePath must be
            ' set before this runs. If no branch matches, strQuery stays empty and is still sent.
            If AppSettings.DefaultDateFormat = ManifestDataHolder.GetString2(42025) Then
                strQuery = ManifestDataHolder.GetString2(48987) & FilePath
            ElseIf AppSettings.ProviderName = ManifestDataHolder.GetString2(42057) Then
                strQuery = ManifestDataHolder.GetString2(414941)
            ElseIf AppSettings.ProviderName = ManifestDataHolder.GetString2(42105) Then
                strQuery = ManifestDataHolder.GetString2(414994)
            End If
            ' AppSettings.LastMessage is passed as the message argument. This method reads neither
            ' it nor the returned value.
            Dim rowsAffected As Object = server.ExecuteNonQueryNew(AppSettings.ReportSubtitle, strQuery, AppSettings.LastMessage, Nothing)
            result = rowsAffected
        Catch ex As Exception
        End Try
        ' Exceptions from choosing or running the statement are swallowed and give Nothing. A
        ' caller therefore cannot tell a failure from a call that returned Nothing.
        Return result
    End Function

End Class
