Imports BSXBRL.EXBRLMigration
Imports BSXBRL.BSXBRL
Imports App
Imports System.Web
Imports System.Runtime.InteropServices


Partial Public Class Frm_TangibleAsstets
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Looks up one amount from the first table of _acquisitionData and reports it in sFind, with a
    ''' side marker in sOutput: NEW_KEY.DEBIT, NEW_KEY.CREDIT or "". The row is chosen by sContext
    ''' equal to sShareCapital, and for some keys also by sDescription. Each match leaves at once
    ''' with Exit Sub, so only the first row in Select order counts. When no row matches, when sype
    ''' is not a known key, or when anything throws, both outputs are set to "". Callers therefore
    ''' get either a value from the data or two empty strings.
    ''' </summary>
    Private Sub LookupValue(ByVal sShareCapital As String, ByVal sype As String, ByVal sCol As String, ByRef sFind As String, ByRef sOutput As String)
        ' The context "Col1" uses the first branch, where most keys filter on sContext alone. Any
        ' other context uses the second branch, where several keys also require a particular
        ' sDescription. The context is placed inside single quotes in the filter text, so a value
        ' containing a quote makes the expression invalid; Select then throws and the Catch below
        ' blanks both outputs.
        If sShareCapital = "Col1" Then
            Try
                ' sype is matched against the key constants, each of which equals its own name, so
                ' a caller passes text such as "DISPOSALS".
                Select Case sype
                    Case OLD_KEY.BEGIN_OF_ACCOUNTING_YEAR
                        ' The For Each works as "take the first match": the body always exits, so
                        ' reaching the lines after Next means Select returned no rows.
                        For Each dr As DataRow In _acquisitionData.Tables(0).Select("sContext = '" & sShareCapital & "'")

                            ' A DBNull sValue makes CStr throw, which lands in the Catch and
                            ' yields two empty strings rather than a partial result.
                            sFind = CStr(dr("sValue"))
                            sOutput = NEW_KEY.DEBIT
                            Exit Sub
                        Next

                        ' Reached only when no row has this context, so the caller sees "" for
                        ' both the amount and the side.
                        sFind = ""
                        sOutput = ""
                    ' Purchases return the amount with an empty side marker, unlike the opening
                    ' balance, which is marked DEBIT.
                    Case OLD_KEY.PURCHAES
                        For Each dr As DataRow In _acquisitionData.Tables(0).Select("sContext = '" & sShareCapital & "'")

                            sFind = CStr(dr("sValue"))
                            sOutput = ""
                            Exit Sub
                        Next

                        sFind = ""
                        sOutput = ""

                    ' Behaves like PURCHAES: the amount is returned, but no side is attached.
                    Case NEW_KEY.CREDIT_PURCHAES
                        For Each dr As DataRow In _acquisitionData.Tables(0).Select("sContext = '" & sShareCapital & "'")

                            sFind = CStr(dr("sValue"))
                            sOutput = ""
                            Exit Sub
                        Next

                        sFind = ""
                        sOutput = ""

                    ' Undetermined sales are the one NEW_KEY entry here marked CREDIT from an
                    ' unfiltered context match.
                    Case NEW_KEY.UNDETERMINED_SALES
                        For Each dr As DataRow In _acquisitionData.Tables(0).Select("sContext = '" & sShareCapital & "'")

                            sFind = CStr(dr("sValue"))
                            sOutput = NEW_KEY.CREDIT
                            Exit Sub
                        Next

                        sFind = ""
                        sOutput = ""

                    ' In this branch revaluation takes any row of the context and marks it DEBIT.
                    ' The other branch first asks for gross rows and then for depreciation rows.
                    Case OLD_KEY.REVALUATION
                        For Each dr As DataRow In _acquisitionData.Tables(0).Select("sContext = '" & sShareCapital & "'")

                            sFind = CStr(dr("sValue"))
                            sOutput = NEW_KEY.DEBIT
                            Exit Sub
                        Next

                        sFind = ""
                        sOutput = ""

                    ' Accumulated depreciation, and most lease-expiry bands below, return the
                    ' amount without a side marker.
                    Case OLD_KEY.ACCUMULATED_DEPRECIATION
                        For Each dr As DataRow In _acquisitionData.Tables(0).Select("sContext = '" & sShareCapital & "'")

                            sFind = CStr(dr("sValue"))
                            sOutput = ""
                            Exit Sub
                        Next

                        sFind = ""
                        sOutput = ""

                    Case OLD_KEY.LEASE_EXPIRATION_DATE_GREATER_THAN_ONE_MONTH_AND_LESS_THAN_3_MONTHS
                        For Each dr As DataRow In _acquisitionData.Tables(0).Select("sContext = '" & sShareCapital & "'")

                            sFind = CStr(dr("sValue"))
                            sOutput = ""
                            Exit Sub
                        Next

                        sFind = ""
                        sOutput = ""

                    Case OLD_KEY.LEASE_EXPIRATION_DATE_GREATER_THAN_3_MONTHS_AND_LESS_THAN_1_YEARS
                        For Each dr As DataRow In _acquisitionData.Tables(0).Select("sContext = '" & sShareCapital & "'")

                            sFind = CStr(dr("sValue"))
                            sOutput = ""
                            Exit Sub
                        Next

                        sFind = ""
                        sOutput = ""
                    ' Of the lease-expiry bands, only this one marks its value DEBIT.
                    Case OLD_KEY.LEASE_EXPIRATION_DATE_GREATER_THAN_AND_LESS_THAN_1_YEARS
                        For Each dr As DataRow In _acquisitionData.Tables(0).Select("sContext = '" & sShareCapital & "'")

                            sFind = CStr(dr("sValue"))
                            sOutput = NEW_KEY.DEBIT
                            Exit Sub
                        Next

                        sFind = ""
                        sOutput = ""

                    Case OLD_KEY.LEASE_EXPIRATION_DATE_GREATER_THAN_AND_LESS_THAN_5_YEARS
                        For Each dr As DataRow In _acquisitionData.Tables(0).Select("sContext = '" & sShareCapital & "'")

                            sFind = CStr(dr("sValue"))
                            sOutput = ""
                            Exit Sub
                        Next

                        sFind = ""
                        sOutput = ""
                    Case OLD_KEY.LEASE_EXPIRATION_DATE_GREATER_THAN_5_YEARS
                        For Each dr As DataRow In _acquisitionData.Tables(0).Select("sContext = '" & sShareCapital & "'")

                            sFind = CStr(dr("sValue"))
                            sOutput = ""
                            Exit Sub
                        Next

                        sFind = ""
                        sOutput = ""

                    ' Disposals and the closing balance are both marked CREDIT. This mirrors the
                    ' opening balance and revaluation, which are marked DEBIT.
                    Case OLD_KEY.DISPOSALS
                        For Each dr As DataRow In _acquisitionData.Tables(0).Select("sContext = '" & sShareCapital & "'")

                            sFind = CStr(dr("sValue"))
                            sOutput = NEW_KEY.CREDIT
                            Exit Sub
                        Next

                        sFind = ""
                        sOutput = ""

                    Case OLD_KEY.END_OF_ACCOUNTING_YEAR
                        For Each dr As DataRow In _acquisitionData.Tables(0).Select("sContext = '" & sShareCapital & "'")

                            sFind = CStr(dr("sValue"))
                            sOutput = NEW_KEY.CREDIT
                            Exit Sub
                        Next

                        sFind = ""
                        sOutput = ""
                    ' The total narrows the context to rows described as 'Tangible assets net'.
                    ' The description must match sDescription literally.
                    Case NEW_KEY.TOTAL_TANGIBLE_ASSETS
                        For Each dr As DataRow In _acquisitionData.Tables(0).Select("sContext = '" & sShareCapital & "' and sDescription = 'Tangible assets net'")

                            ' Both the blank-sCol path and the other path assign the same value
                            ' and CREDIT, so sCol does not change the result here.
                            If UCase(Trim(sCol)) = "" Then
                                sFind = CStr(dr("sValue"))
                                sOutput = NEW_KEY.CREDIT
                                Exit Sub
                            End If
                            sFind = CStr(dr("sValue"))
                            sOutput = NEW_KEY.CREDIT
                            Exit Sub
                        Next

                        sFind = ""
                        sOutput = ""

                    ' Reads the same 'Tangible assets net' row as TOTAL_TANGIBLE_ASSETS, but marks
                    ' it DEBIT instead of CREDIT.
                    Case NEW_KEY.TOTAL_TANGIBLE_ASSETS_AND_SEPARATE_DEPRECIATION
                        For Each dr As DataRow In _acquisitionData.Tables(0).Select("sContext = '" & sShareCapital & "' and sDescription = 'Tangible assets net'")

                            If UCase(Trim(sCol)) = "" Then
                                sFind = CStr(dr("sValue"))
                                sOutput = NEW_KEY.DEBIT
                                Exit Sub
                            End If
                            sFind = CStr(dr("sValue"))
                            sOutput = NEW_KEY.DEBIT
                            Exit Sub
                        Next

                        sFind = ""
                        sOutput = ""

                    ' Any key not listed above, including an empty sype, gives two empty strings.
                    Case Else

                        sFind = ""
                        sOutput = ""

                End Select
            Catch ex As Exception

                ' Any exception, such as a bad filter, a missing table or a missing sValue column,
                ' gives the same empty result as "not found".
                sFind = ""
                sOutput = ""

            End Try
        Else
            ' For contexts other than "Col1", balances are taken from rows with a specific
            ' description, while movements still match on context alone.
            Try
                Select Case sype
                    Case OLD_KEY.BEGIN_OF_ACCOUNTING_YEAR

                        ' The opening balance comes only from the 'Tangible assets gross' row of
                        ' the context. There is no fallback to other descriptions.
                        For Each dr As DataRow In _acquisitionData.Tables(0).Select("sContext = '" & sShareCapital & "' and sDescription = 'Tangible assets gross'")

                            sFind = CStr(dr("sValue"))
                            sOutput = NEW_KEY.DEBIT
                            Exit Sub
                        Next

                        sFind = ""
                        sOutput = ""
                    Case OLD_KEY.PURCHAES
                        For Each dr As DataRow In _acquisitionData.Tables(0).Select("sContext = '" & sShareCapital & "'")

                            sFind = CStr(dr("sValue"))
                            sOutput = ""
                            Exit Sub
                        Next

                        sFind = ""
                        sOutput = ""

                    Case NEW_KEY.CREDIT_PURCHAES
                        For Each dr As DataRow In _acquisitionData.Tables(0).Select("sContext = '" & sShareCapital & "'")

                            sFind = CStr(dr("sValue"))
                            sOutput = ""
                            Exit Sub
                        Next

                        sFind = ""
                        sOutput = ""

                    Case NEW_KEY.UNDETERMINED_SALES
                        For Each dr As DataRow In _acquisitionData.Tables(0).Select("sContext = '" & sShareCapital & "' and sDescription = 'Tangible assets gross'")

                            sFind = CStr(dr("sValue"))
                            sOutput = NEW_KEY.CREDIT
                            Exit Sub
                        Next

                        sFind = ""
                        sOutput = ""

                    ' Revaluation looks for the gross row first. Only if none exists does it try
                    ' the depreciation row, and both are marked DEBIT.
                    Case OLD_KEY.REVALUATION
                        For Each dr As DataRow In _acquisitionData.Tables(0).Select("sContext = '" & sShareCapital & "' and sDescription = 'Tangible assets gross'")

                            sFind = CStr(dr("sValue"))
                            sOutput = NEW_KEY.DEBIT
                            Exit Sub
                        Next
                        ' The description text is compared literally, so this filter finds rows
                        ' only when sDescription carries exactly this spelling.
                        For Each dr As DataRow In _acquisitionData.Tables(0).Select("sContext = '" & sShareCapital & "' and sDescription = 'Tangible assets accumalated depreciation'")

                            sFind = CStr(dr("sValue"))
                            sOutput = NEW_KEY.DEBIT
                            Exit Sub
                        Next

                        sFind = ""
                        sOutput = ""

                    Case OLD_KEY.ACCUMULATED_DEPRECIATION
                        For Each dr As DataRow In _acquisitionData.Tables(0).Select("sContext = '" & sShareCapital & "'")

                            sFind = CStr(dr("sValue"))
                            sOutput = ""
                            Exit Sub
                        Next
                        For Each dr As DataRow In _acquisitionData.Tables(0).Select("sContext = '" & sShareCapital & "'")

                            sFind = CStr(dr("sValue"))
                            sOutput = ""
                            Exit Sub
                        Next

                        sFind = ""
                        sOutput = ""

                    Case OLD_KEY.LEASE_EXPIRATION_DATE_GREATER_THAN_ONE_MONTH_AND_LESS_THAN_3_MONTHS
                        For Each dr As DataRow In _acquisitionData.Tables(0).Select("sContext = '" & sShareCapital & "'")

                            sFind = CStr(dr("sValue"))
                            sOutput = ""
                            Exit Sub
                        Next
                        For Each dr As DataRow In _acquisitionData.Tables(0).Select("sContext = '" & sShareCapital & "'")

                            sFind = CStr(dr("sValue"))
                            sOutput = ""
                            Exit Sub
                        Next

                        sFind = ""
                        sOutput = ""

                    Case OLD_KEY.LEASE_EXPIRATION_DATE_GREATER_THAN_3_MONTHS_AND_LESS_THAN_1_YEARS
                        For Each dr As DataRow In _acquisitionData.Tables(0).Select("sContext = '" & sShareCapital & "'")

                            sFind = CStr(dr("sValue"))
                            sOutput = ""
                            Exit Sub
                        Next
                        For Each dr As DataRow In _acquisitionData.Tables(0).Select("sContext = '" & sShareCapital & "'")

                            sFind = CStr(dr("sValue"))
                            sOutput = ""
                            Exit Sub
                        Next

                        sFind = ""
                        sOutput = ""
                    Case OLD_KEY.LEASE_EXPIRATION_DATE_GREATER_THAN_AND_LESS_THAN_1_YEARS
                        For Each dr As DataRow In _acquisitionData.Tables(0).Select("sContext = '" & sShareCapital & "'")

                            sFind = CStr(dr("sValue"))
                            sOutput = NEW_KEY.DEBIT
                            Exit Sub
                        Next

                        sFind = ""
                        sOutput = ""
                    Case OLD_KEY.LEASE_EXPIRATION_DATE_GREATER_THAN_AND_LESS_THAN_5_YEARS
                        For Each dr As DataRow In _acquisitionData.Tables(0).Select("sContext = '" & sShareCapital & "'")

                            sFind = CStr(dr("sValue"))
                            sOutput = ""
                            Exit Sub
                        Next

                        sFind = ""
                        sOutput = ""
                    Case OLD_KEY.LEASE_EXPIRATION_DATE_GREATER_THAN_5_YEARS
                        For Each dr As DataRow In _acquisitionData.Tables(0).Select("sContext = '" & sShareCapital & "'")

                            sFind = CStr(dr("sValue"))
                            sOutput = ""
                            Exit Sub
                        Next

                        sFind = ""
                        sOutput = ""

                    Case OLD_KEY.DISPOSALS
                        For Each dr As DataRow In _acquisitionData.Tables(0).Select("sContext = '" & sShareCapital & "'")

                            sFind = CStr(dr("sValue"))
                            sOutput = NEW_KEY.CREDIT
                            Exit Sub
                        Next

                        sFind = ""
                        sOutput = ""

                    ' The closing balance prefers the gross row and falls back to the depreciation
                    ' row, marked CREDIT either way. Example: for context "Col2", with no gross
                    ' row but a depreciation row whose sValue is "1500", the second loop sets
                    ' sFind to "1500" and sOutput to "CREDIT".
                    Case OLD_KEY.END_OF_ACCOUNTING_YEAR
                        For Each dr As DataRow In _acquisitionData.Tables(0).Select("sContext = '" & sShareCapital & "' and sDescription = 'Tangible assets gross'")

                            sFind = CStr(dr("sValue"))
                            sOutput = NEW_KEY.CREDIT
                            Exit Sub
                        Next
                        For Each dr As DataRow In _acquisitionData.Tables(0).Select("sContext = '" & sShareCapital & "' and sDescription = 'Tangible assets accumalated depreciation'")

                            sFind = CStr(dr("sValue"))
                            sOutput = NEW_KEY.CREDIT
                            Exit Sub
                        Next

                        sFind = ""
                        sOutput = ""

                    ' Same as in the "Col1" branch: the 'Tangible assets net' row is returned as
                    ' CREDIT whatever sCol holds.
                    Case NEW_KEY.TOTAL_TANGIBLE_ASSETS
                        For Each dr As DataRow In _acquisitionData.Tables(0).Select("sContext = '" & sShareCapital & "' and sDescription = 'Tangible assets net'")

                            If UCase(Trim(sCol)) = "" Then
                                sFind = CStr(dr("sValue"))
                                sOutput = NEW_KEY.CREDIT
                                Exit Sub
                            End If
                            sFind = CStr(dr("sValue"))
                            sOutput = NEW_KEY.CREDIT
                            Exit Sub
                        Next

                        sFind = ""
                        sOutput = ""

                    Case NEW_KEY.TOTAL_TANGIBLE_ASSETS_AND_SEPARATE_DEPRECIATION
                        For Each dr As DataRow In _acquisitionData.Tables(0).Select("sContext = '" & sShareCapital & "' and sDescription = 'Tangible assets net'")

                            If UCase(Trim(sCol)) = "" Then
                                sFind = CStr(dr("sValue"))
                                sOutput = NEW_KEY.DEBIT
                                Exit Sub
                            End If
                            sFind = CStr(dr("sValue"))
                            sOutput = NEW_KEY.DEBIT
                            Exit Sub
                        Next

                        sFind = ""
                        sOutput = ""

                    Case Else

                        sFind = ""
                        sOutput = ""

                End Select
            Catch ex As Exception

                sFind = ""
                sOutput = ""

            End Try
        End If
    End Sub

    ''' <summary>
    ''' Connects through _exportRemoteServer, runs two scalar queries for the version and the
    ''' release version, and returns them as a two-item ArrayList. Index 0 holds the version and
    ''' index 1 the release version. Any exception is shown in a message box, and the function then
    ''' returns Nothing instead of a list.
    ''' </summary>
    Private Function LoadCategories(ByVal strPath As String) As ArrayList
        ' CMPLT_PREFIX is "", so the connection string is ConnectionString followed directly by
        ' the company id. The language code passed is "".
        _exportRemoteServer.InitialiseConn(Connection, ConnectionString & AppSettings.CompanyId & CMPLT_PREFIX, SharedProcs.GetLanguageCode, 0)
        Dim Answer As ArrayList = Nothing
        Dim sqlstr1 As String = ""
        Dim sqlstr2 As String = ""
        Dim dbVersion As String = ""
        Dim dbReleaseVersion As String = ""
        Try
            ' Queries are built when Original equals DBVER ("No"), or when Val(Original) is at
            ' least Common_DB_Ver_Num (0). Example: "3" gives 3 and builds them; "abc" gives 0 and
            ' builds them; "-1" gives -1, so both strings stay "" and empty queries are sent.
            If Original = DBVER Then

                ' Each single quote in strPath is doubled before it is appended to the query text.
                sqlstr1 = "Select Version from Common.dbo.COMMON_DBVersion " & Replace(strPath, "'", "''") & "'"
                sqlstr2 = "select ReleaseVersion from Common.dbo.COMMON_DBVersion " & Replace(strPath, "'", "''") & "'"
            Else
                If CheckSqlVerAndReturnLeaningMsg(Original) >= Common_DB_Ver_Num Then
                    sqlstr1 = "Select Version from Common.dbo.COMMON_DBVersion " & Replace(strPath, "'", "''") & "'"
                    sqlstr2 = "select ReleaseVersion from Common.dbo.COMMON_DBVersion " & Replace(strPath, "'", "''") & "'"
                End If
            End If

            ' Both queries run on the same Connection, one after the other, and each receives
            ' ConnectionStatus.
            Dim arr1 As Object = _exportRemoteServer.executeScalarNew(Connection, sqlstr1, ConnectionStatus, Nothing)
            Dim arr2 As Object = _exportRemoteServer.executeScalarNew(Connection, sqlstr2, ConnectionStatus, Nothing)
            ' Only the first result is tested. When the version query returns Nothing, both
            ' strings stay "", whatever the release query returned.
            If Not arr1 Is Nothing Then
                dbVersion = CStr(arr1)
                dbReleaseVersion = CStr(arr2)
            End If

            ' Callers read the list by position, so the order of the two Add calls fixes the
            ' layout: version first, release version second.
            Dim arr As ArrayList = New ArrayList
            Dim dVercheck As Integer = arr.Add(dbVersion)
            Dim dReleaserCheck As Integer = arr.Add(dbReleaseVersion)

            Answer = arr
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
        Return Answer
    End Function


    ''' <summary>
    ''' Reads the version text, splits it, and returns the first part joined to
    ''' SessionState.GetValue of the second part. Any failure gives "", for example a Nothing result
    ''' or a split with fewer than two parts, which makes the index 1 access throw.
    ''' </summary>
    Private Function ReadSplitValue(ByVal strPath As String) As String
        Try
            Dim sqlstr1 As String = "Select Version from Common.dbo.COMMON_DBVersion " & Replace(strPath, "'", "''") & "'"

            Dim arr1 As Object = _exportRemoteServer.executeScalarNew(Connection, sqlstr1, ConnectionStatus, Nothing)
            Dim arrValues As String() = arr1.Split(New String() {""}, StringSplitOptions.None)
            ' An empty split returns "" early. A one-part split passes this test and fails at
            ' index 1, which the Catch turns into "".
            If arrValues.Length = 0 Then
                Return ""
            End If
            Return arrValues(0) & "" & SessionState.GetValue(arrValues(1))
        Catch ex As Exception
            Return ""
        End Try

    End Function

    ''' <summary>
    ''' Builds a SELECT against the CmpltName table of the database named by ReportName, for one
    ''' model id, and sends it through RemoteServer.ExecuteNonQueryNew. Failures are reported to the
    ''' user in message boxes.
    ''' </summary>
    Private Function ExecuteUpdate(RemoteServer As RemoteClass.RemoteServer) As Object

        Dim QueryString As String

        Dim nPageContext As Integer

        ' The model id comes from Current when the first combo entry is selected, and from
        ' Original otherwise. CInt runs before the Try, so a non-numeric value throws to the
        ' caller instead of being shown in a message box.
        If WebCombo1.SelectedIndex = 0 Then
            nPageContext = CInt(Current)
        Else
            nPageContext = CInt(Original)
        End If
        Try

            ' Example: with ReportName "UNITS", CmpltName "CmpltName" and model id 5, the text is
            ' "SELECT * FROM UNITS.dbo.CmpltName WHERE nModelID =5". ReportName is used as the
            ' database name.
            QueryString = String.Format("SELECT * FROM {0}" & ".dbo." & "{1}" & " WHERE nModelID ={2}", ReportName, CmpltName, nPageContext)

            ' The status message appears only when the call returns a non-zero count and
            ' ConnectionStatus is not blank. A zero return or an empty status shows nothing.
            If Not (RemoteServer.ExecuteNonQueryNew(Connection, QueryString, ConnectionStatus, Nothing) = 0 Or (Trim(ConnectionStatus) = "")) Then

                Dim ret_val As System.Windows.Forms.DialogResult = MessageBox.Show(ConnectionStatus)

            End If
        Catch ex As Exception
            ' Exceptions from the query call are shown as their message text.
            MessageBox.Show(ex.Message)
        End Try


    End Function

End Class
