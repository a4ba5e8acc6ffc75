' Looks up a display colour and row ID for an asset element in the label table of _assetDataSet,
' sums two account-table values for a company type, and stamps the header record with the current
' modification date, time and open file name. The lookup reads only the in-memory dataset. The
' other two methods go through a remote server object using AppSettings.Connection and
' AppSettings.ConnectionStatus. LoadFilterList initialises _remoteReportServer itself before
' querying. ExecuteUpdate uses whatever remote object the caller passes in. Failures in each
' method are reported through ShowDBError instead of being rethrown.
Imports App

Partial Public Class frm_FixedAssetsExcel2
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns its result only through the two ByRef strings. When a label row matches, they get
    ''' that row's trimmed FORECOLOR and a row ID. When no row matches, the element is unknown, or
    ''' an exception occurs, both are set to empty strings.
    ''' </summary>
    Private Sub LookupAssetField(ByVal strCompanyCode As String, ByVal strElement As String, ByVal strBookType As String, ByRef strForeColor As String, ByRef strRowID As String)

        Dim dr() As DataRow


        ' Ordinary company codes match plain element codes and filter label rows by CATECODE. The
        ' gConTaxCode company expects element codes with gConTaxCode appended and filters by
        ' LABELCODE instead.
        If strCompanyCode <> gConTaxCode Then

            Try
                Select Case strElement
                    Case gCurr_Lnd

                        ' Filters on the company code, not the element, so every plain asset
                        ' element of one company reads the same row's colour. The element only
                        ' decides which fixed row ID is returned.
                        dr = _assetDataSet.Tables(gLabelTable).Select("CATECODE = '" & strCompanyCode & "'")

                        ' Exit Sub makes the loop run at most once, so the first matching row wins
                        ' and the blanking lines after the loop are skipped.
                        For Each row In dr
                            strForeColor = Trim(CStr(row("FORECOLOR")))
                            ' Row IDs are hard-coded per element: gCurr_Lnd 15, gCurr_Bld 16,
                            ' gCurr_Str 17, gCurr_Tls 18, gCurr_Cst 20 and gCurr_Ast 21. None of
                            ' the shown cases uses 19.
                            strRowID = "15"
                            Exit Sub
                        Next
                        ' Reached only when the Select returned no rows.
                        strForeColor = ""
                        strRowID = ""

                    Case gCurr_Bld
                        dr = _assetDataSet.Tables(gLabelTable).Select("CATECODE = '" & strCompanyCode & "'")

                        For Each row In dr
                            strForeColor = Trim(CStr(row("FORECOLOR")))
                            strRowID = "16"
                            Exit Sub
                        Next
                        strForeColor = ""
                        strRowID = ""

                    Case gCurr_Str

                        dr = _assetDataSet.Tables(gLabelTable).Select("CATECODE = '" & strCompanyCode & "'")

                        For Each row In dr
                            strForeColor = Trim(CStr(row("FORECOLOR")))
                            strRowID = "17"
                            Exit Sub
                        Next
                        strForeColor = ""
                        strRowID = ""

                    Case gCurr_Tls

                        dr = _assetDataSet.Tables(gLabelTable).Select("CATECODE = '" & strCompanyCode & "'")

                        For Each row In dr
                            strForeColor = Trim(CStr(row("FORECOLOR")))
                            strRowID = "18"
                            Exit Sub
                        Next
                        strForeColor = ""
                        strRowID = ""

                    Case gCurr_Cst

                        dr = _assetDataSet.Tables(gLabelTable).Select("CATECODE = '" & strCompanyCode & "'")

                        For Each row In dr
                            strForeColor = Trim(CStr(row("FORECOLOR")))
                            strRowID = "20"
                            Exit Sub
                        Next
                        strForeColor = ""
                        strRowID = ""

                    Case gCurr_Ast

                        dr = _assetDataSet.Tables(gLabelTable).Select("CATECODE = '" & strCompanyCode & "'")

                        For Each row In dr
                            strForeColor = Trim(CStr(row("FORECOLOR")))
                            strRowID = "21"
                            Exit Sub
                        Next
                        strForeColor = ""
                        strRowID = ""


                    ' Both sides are trimmed before comparing. For the gBookTypeConsTax book type
                    ' no colour or row is returned. Otherwise the row is found by CATECODE equal
                    ' to gCurr_Tax regardless of company, and the row ID comes from that row's
                    ' ROWID column rather than a fixed number.
                    Case gTaxItem

                        If Trim(CStr(strBookType)) = Trim(gBookTypeConsTax) Then
                            strForeColor = ""
                            strRowID = ""
                        Else

                            dr = _assetDataSet.Tables(gLabelTable).Select("CATECODE = '" & gCurr_Tax & "'")

                            For Each row In dr
                                strForeColor = Trim(CStr(row("FORECOLOR")))
                                strRowID = CStr(row("ROWID"))
                                Exit Sub
                            Next

                        End If
                        ' Reached for the gBookTypeConsTax book type or when no gCurr_Tax row
                        ' exists. Both paths leave the outputs blank.
                        strForeColor = ""
                        strRowID = ""

                    Case gDeferredTax

                        If Trim(CStr(strBookType)) = gBookTypeConsTax Then
                            strForeColor = ""
                            strRowID = ""
                        Else

                            ' Uses the element code itself as the CATECODE, and the row ID again
                            ' comes from the ROWID column.
                            dr = _assetDataSet.Tables(gLabelTable).Select("CATECODE = '" & gDeferredTax & "'")
                            For Each row In dr
                                strForeColor = Trim(CStr(row("FORECOLOR")))
                                strRowID = CStr(row("ROWID"))
                                Exit Sub
                            Next

                        End If

                        strForeColor = ""
                        strRowID = ""


                    ' Element codes not listed above yield blank outputs rather than an error.
                    Case Else

                        strForeColor = ""
                        strRowID = ""

                End Select

            Catch ex As Exception
                ' Blanking after the error message gives the caller the same result as a missed
                ' lookup.
                Call ShowDBError(ex)
                strForeColor = ""
                strRowID = ""

            End Try

        Else

            Try
                Select Case strElement
                    ' Each case value is a concatenation. For example, an element equal to
                    ' gCurr_Lnd followed by gConTaxCode matches here, and the row is then looked
                    ' up by the bare gCurr_Lnd as LABELCODE.
                    Case gCurr_Lnd & gConTaxCode
                        dr = _assetDataSet.Tables(gLabelTable).Select("LABELCODE = '" & gCurr_Lnd & "'")
                        For Each row In dr
                            strForeColor = Trim(CStr(row("FORECOLOR")))
                            strRowID = "15"
                            Exit Sub
                        Next
                        strForeColor = ""
                        strRowID = ""

                    Case gCurr_Bld & gConTaxCode
                        dr = _assetDataSet.Tables(gLabelTable).Select("LABELCODE = '" & gCurr_Bld & "'")
                        For Each row In dr
                            strForeColor = Trim(CStr(row("FORECOLOR")))
                            strRowID = "16"
                            Exit Sub
                        Next
                        strForeColor = ""
                        strRowID = ""

                    Case gCurr_Str & gConTaxCode
                        dr = _assetDataSet.Tables(gLabelTable).Select("LABELCODE = '" & gCurr_Str & "'")
                        For Each row In dr
                            strForeColor = Trim(CStr(row("FORECOLOR")))
                            strRowID = "17"
                            Exit Sub
                        Next
                        strForeColor = ""
                        strRowID = ""

                    Case gCurr_Tls & gConTaxCode
                        dr = _assetDataSet.Tables(gLabelTable).Select("LABELCODE = '" & gCurr_Tls & "'")
                        For Each row In dr
                            strForeColor = Trim(CStr(row("FORECOLOR")))
                            strRowID = "18"
                            Exit Sub
                        Next
                        strForeColor = ""
                        strRowID = ""

                    Case gCurr_Cst & gConTaxCode
                        dr = _assetDataSet.Tables(gLabelTable).Select("LABELCODE = '" & gCurr_Cst & "'")
                        For Each row In dr
                            strForeColor = Trim(CStr(row("FORECOLOR")))
                            strRowID = "20"
                            Exit Sub
                        Next
                        strForeColor = ""
                        strRowID = ""

                    Case gCurr_Ast & gConTaxCode
                        dr = _assetDataSet.Tables(gLabelTable).Select("LABELCODE = '" & gCurr_Ast & "'")
                        For Each row In dr
                            strForeColor = Trim(CStr(row("FORECOLOR")))
                            strRowID = "21"
                            Exit Sub
                        Next
                        strForeColor = ""
                        strRowID = ""

                    ' As in the ordinary branch, tax and deferred tax entries take their row ID
                    ' from the ROWID column.
                    Case gTaxItem & gConTaxCode
                        dr = _assetDataSet.Tables(gLabelTable).Select("LABELCODE = '" & gTaxItem & "'")
                        For Each row In dr
                            strForeColor = Trim(CStr(row("FORECOLOR")))
                            strRowID = CStr(row("ROWID"))
                            Exit Sub
                        Next
                        strForeColor = ""
                        strRowID = ""

                    Case gDeferredTax & gConTaxCode
                        dr = _assetDataSet.Tables(gLabelTable).Select("LABELCODE = '" & gDeferredTax & "'")
                        For Each row In dr
                            strForeColor = Trim(CStr(row("FORECOLOR")))
                            strRowID = CStr(row("ROWID"))
                            Exit Sub
                        Next
                        strForeColor = ""
                        strRowID = ""

                    Case Else

                        strForeColor = ""
                        strRowID = ""

                End Select

            Catch ex As Exception
                Call ShowDBError(ex)
                strForeColor = ""
                strRowID = ""

            End Try
        End If

    End Sub

    ''' <summary>
    ''' Returns a list holding two sums as strings: the first query's result, then the second's. The
    ''' account column codes depend on the fiscal period. If it equals gFinancialYear, the patterns
    ''' use 6 and 7. If it is at or above gDBTopYear, they use 1 and 3. Both patterns are restricted
    ''' to item code C followed by gCashandDeposits.
    ''' </summary>
    Private Function LoadFilterList(ByVal strCompanyType As String) As ArrayList

        ' The connection must be initialised before either executeScalarNew call below.
        _remoteReportServer.InitialiseConn(AppSettings.Connection, gDBName, gdbType, gplocalexepath)

        Dim arList As ArrayList
        Dim query As String = ""
        Dim query1 As String = ""

        Dim thisyear As String = ""

        Try
            ' If neither condition holds, both queries stay empty strings and are still executed.
            ' A non-numeric AppSettings.Original makes CInt throw, which is then handled by the
            ' Catch.
            If Trim(AppSettings.Original) = gFinancialYear Then

                ' In SQL LIKE, an underscore matches any single character. With company type AB,
                ' the pattern C_6_AB matches C, any character, 6, any character, then AB. Single
                ' quotes in the company type are doubled.
                query = "select sum(value) from account" & _
                      " where columncode like 'C_6_" & Replace(strCompanyType, "'", "''") & "' and ItemCode = 'C" & gCashandDeposits & "'"

                query1 = "select sum(value) from account" & _
                      " where columncode like 'C_7_" & Replace(strCompanyType, "'", "''") & "' and ItemCode = 'C" & gCashandDeposits & "'"

            ElseIf CInt(AppSettings.Original) >= CInt(gDBTopYear) Then

                query = "select sum(value) from account" & _
                     " where columncode like 'C_1_" & Replace(strCompanyType, "'", "''") & "' and ItemCode = 'C" & gCashandDeposits & "'"

                query1 = "select sum(value) from account" & _
                     " where columncode like 'C_3_" & Replace(strCompanyType, "'", "''") & "' and ItemCode = 'C" & gCashandDeposits & "'"
            End If


            Dim obj As Object

            ' obj receives the first query's sum and thisyear the second's. Both pass through
            ' ReplaceNullToString before being used as text.
            obj = ReplaceNullToString(_remoteReportServer.executeScalarNew(AppSettings.Connection, query, AppSettings.ConnectionStatus))
            thisyear = ReplaceNullToString(_remoteReportServer.executeScalarNew(AppSettings.Connection, query1, AppSettings.ConnectionStatus))

            arList = GetNewArraylist()

            ' The order of these two adds fixes the list order callers read: the first query's
            ' sum, then the second's.
            Dim reference As Integer = AddItemInArrayList(arList, CStr(obj))
            Dim reference1 As Integer = AddItemInArrayList(arList, CStr(thisyear))

            ' Assigned only when everything above succeeded.
            LoadFilterList = arList
        Catch ex As Exception
            Call ShowDBError(ex)
        End Try

    End Function

    ''' <summary>
    ''' Updates the header row identified by gCompanyCode, AppSettings.Original as fiscal period,
    ''' and gVersionNo. It returns an empty string when exactly one row was affected; otherwise it
    ''' returns AppSettings.ConnectionStatus.
    ''' </summary>
    Private Function ExecuteUpdate(ByVal objRemote As RemoteClass.RemoteServer) As Object

        Dim iCounter As Integer = gCON_SECOND_SHEET
        ' When the combo's selected index equals gCON_SECOND_SHEET, the last column is taken from
        ' gSheet1; for any other index it comes from gSheet2.
        If WebCombo1.SelectedIndex = gCON_SECOND_SHEET Then
            iCounter = LastColumnOfSheet(gSheet1)
        Else
            iCounter = LastColumnOfSheet(gSheet2)
        End If
        Dim query As String
        Dim errormsg As Object

        Try

            ' The file name has its single quotes doubled. VERSIONNO is compared as an unquoted
            ' number, while the other keys are quoted strings.
            query = "UPDATE " & gT_HEADER & " set LASTMODIFIEDDATE = '" & GetDate(Date.Now) & _
                    "', LASTMODIFIEDTIME = '" & GetTime(TimeOfDay) & "', ALFILENAME = '" & Replace(gFileOpen, "'", "''") & "'" & _
                     " where COMPANYCODE = '" & gCompanyCode & "' AND FISCALPERIOD = '" & AppSettings.Original & "' AND VERSIONNO = " & gVersionNo & ""

            ' Exactly one affected row counts as success. Zero rows or several rows both return
            ' the connection status text.
            If objRemote.ExecuteNonQueryNew(AppSettings.Connection, query, AppSettings.ConnectionStatus) = 1 Then
                errormsg = ""
            Else
                errormsg = AppSettings.ConnectionStatus
            End If

        Catch ex As Exception
            ' The database error is shown to the user here instead of being rethrown.
            Call ShowDBError(ex)
        End Try

        Return errormsg

    End Function
End Class
