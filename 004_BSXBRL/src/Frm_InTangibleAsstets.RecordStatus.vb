' Looks up a reference remark and a notes flag for a record in the in-memory LookupData DataSet,
' reads two schedule values from the database, and runs a report query through a remote server.
' ResolveRecordStatus reads only the preloaded LookupData tables, so it needs that DataSet filled
' before it is called. LoadAssetList opens the _auxRemote connection itself before issuing its
' scalar queries. SaveAssets goes through the RemoteServer it is given. All three share the form's
' Connection and ConnectionStatus, and the Original value is read by both LoadAssetList and
' SaveAssets.
Imports WebControl
Imports RemoteClass

Partial Public Class Frm_InTangibleAsstets
    Inherits Form

    ''' <summary>
    ''' Returns its results only through the two ByRef strings. A matching row puts that row's
    ''' Remarks into out_refrence, and some branches also set out_notes to "no". Every path that
    ''' finds no row, hits an unknown code or throws leaves both outputs blank, so callers never see
    ''' values from an earlier call.
    ''' </summary>
    Private Sub ResolveRecordStatus(ByVal evntrelate As String, ByVal ids As String, ByVal reldates As String, ByRef out_refrence As String, ByRef out_notes As String)

        ' The evntrelate value picks the lookup set. "New" records use one mapping of codes to
        ' tables, and any other value uses a second mapping, often on different table indexes.
        If evntrelate = "New" Then

            ' Any exception inside the Select, such as a table index beyond LookupData.Tables, a
            ' filter DataTable.Select cannot parse, or a missing Remarks column, is absorbed by
            ' the Catch below.
            Try
                Select Case ids
                    Case "D30"
                        ' In this branch evntrelate is always "New", so the filter is in effect
                        ' Brief_ID='New'. Example: ids "D30" with one matching row in table 0
                        ' gives that row's Remarks and out_notes "no".
                        Dim ddec = LookupData.Tables(0).Select("Brief_ID='" & evntrelate & "'")
                        For Each dr In ddec
                            ' Assigning a DBNull Remarks value to a String throws
                            ' InvalidCastException, which the Catch turns into two blank outputs.
                            out_refrence = dr("Remarks")
                            out_notes = "no"
                            ' Only the first matching row is used. Exit Sub returns at once, so
                            ' the blanking lines after the loop run only when the filter matched
                            ' nothing.
                            Exit Sub
                        Next
                        ' No row matched, so both outputs are cleared rather than left as the
                        ' caller passed them.
                        out_refrence = ""
                        out_notes = ""

                    Case "D60"
                        Dim ddec = LookupData.Tables(5).Select("" & evntrelate & "")
                        For Each dr In ddec
                            out_refrence = dr("Remarks")
                            out_notes = ""
                            Exit Sub
                        Next
                        out_refrence = ""
                        out_notes = ""

                    Case "D77"
                        Dim ddec = LookupData.Tables(1).Select("" & evntrelate & "")
                        For Each dr In ddec
                            out_refrence = dr("Remarks")
                            out_notes = ""
                            Exit Sub
                        Next
                        out_refrence = ""
                        out_notes = ""

                    Case "D76"
                        ' For new records D76 filters on Brief_ID alone in table 1. The non-new
                        ' D76 branch also requires Ref_ID='R005' and uses table 2.
                        Dim ddec = LookupData.Tables(1).Select("Brief_ID='" & evntrelate & "'")
                        For Each dr In ddec
                            out_refrence = dr("Remarks")
                            out_notes = ""
                            Exit Sub
                        Next
                        out_refrence = ""
                        out_notes = ""

                    Case "D71"
                        Dim ddec = LookupData.Tables(1).Select("")
                        For Each dr In ddec
                            out_refrence = dr("Remarks")
                            ' D71 is one of the named codes that sets out_notes to "no" when a row
                            ' is found, as D30 and D74 also do.
                            out_notes = "no"
                            Exit Sub
                        Next
                        out_refrence = ""
                        out_notes = ""

                    Case "D70"
                        Dim ddec = LookupData.Tables(1).Select("")
                        For Each dr In ddec
                            out_refrence = dr("Remarks")
                            out_notes = ""
                            Exit Sub
                        Next
                        out_refrence = ""
                        out_notes = ""

                    Case "D72"
                        Dim ddec = LookupData.Tables(1).Select("")
                        For Each dr In ddec
                            out_refrence = dr("Remarks")
                            out_notes = ""
                            Exit Sub
                        Next
                        out_refrence = ""
                        out_notes = ""

                    Case "D73"
                        Dim ddec = LookupData.Tables(2).Select("")
                        For Each dr In ddec
                            out_refrence = dr("Remarks")
                            out_notes = ""
                            Exit Sub
                        Next
                        out_refrence = ""
                        out_notes = ""

                    Case "D74"
                        ' D74 and D75 both read table 3 here and differ only in the notes flag
                        ' they return.
                        Dim ddec = LookupData.Tables(3).Select("")
                        For Each dr In ddec
                            out_refrence = dr("Remarks")
                            out_notes = "no"
                            Exit Sub
                        Next
                        out_refrence = ""
                        out_notes = ""

                    Case "D75"
                        Dim ddec = LookupData.Tables(3).Select("")
                        For Each dr In ddec
                            out_refrence = dr("Remarks")
                            out_notes = ""
                            Exit Sub
                        Next
                        out_refrence = ""
                        out_notes = ""

                    Case ""
                        Dim ddec = LookupData.Tables(0).Select("")
                        For Each dr In ddec
                            out_refrence = dr("Remarks")
                            out_notes = ""
                            Exit Sub
                        Next
                        out_refrence = ""
                        out_notes = ""

                    Case ""
                        Dim ddec = LookupData.Tables(0).Select("")
                        For Each dr In ddec
                            out_refrence = dr("Remarks")
                            out_notes = ""
                            Exit Sub
                        Next
                        out_refrence = ""
                        out_notes = ""

                    Case ""
                        Dim ddec = LookupData.Tables(0).Select("")
                        For Each dr In ddec
                            out_refrence = dr("Remarks")
                            out_notes = ""
                            Exit Sub
                        Next
                        out_refrence = ""
                        out_notes = ""

                    Case ""
                        Dim ddec = LookupData.Tables(0).Select("")
                        For Each dr In ddec
                            If reldates.ToString.Trim = "" Then
                                out_refrence = dr("Remarks")
                                out_notes = ""
                                Exit Sub
                            End If
                            out_refrence = dr("Remarks")
                            out_notes = ""
                            Exit Sub
                        Next
                        out_refrence = ""
                        out_notes = ""

                    Case ""
                        Dim ddec = LookupData.Tables(0).Select("")
                        For Each dr In ddec
                            If reldates.ToString.Trim = "" Then
                                out_refrence = dr("Remarks")
                                out_notes = "no"
                                Exit Sub
                            End If
                            out_refrence = dr("Remarks")
                            out_notes = "no"
                            Exit Sub
                        Next
                        out_refrence = ""
                        out_notes = ""

                    ' Any code not listed gets blank outputs without touching LookupData.
                    Case Else
                        out_refrence = ""
                        out_notes = ""

                End Select
            Catch ex As Exception
                ' On any exception both outputs are cleared, so the caller cannot tell a failed
                ' lookup from one that found nothing.
                out_refrence = ""
                out_notes = ""
            End Try

        Else
            ' Existing records use the same codes, but several look in other tables and some fall
            ' back to a second table.
            Try
                Select Case ids
                    Case "D30"
                        ' Adding Ref_ID='R005' narrows the match. Example: a row whose Brief_ID
                        ' matches but whose Ref_ID is another value is skipped, and both outputs
                        ' end blank.
                        Dim ddec = LookupData.Tables(0).Select("Brief_ID='" & evntrelate & "' and Ref_ID='R005'")
                        For Each dr In ddec
                            out_refrence = dr("Remarks")
                            out_notes = "no"
                            Exit Sub
                        Next
                        out_refrence = ""
                        out_notes = ""

                    Case "D60"
                        Dim ddec = LookupData.Tables(7).Select("" & evntrelate & "")
                        For Each dr In ddec
                            out_refrence = dr("Remarks")
                            out_notes = ""
                            Exit Sub
                        Next
                        out_refrence = ""
                        out_notes = ""

                    Case "D77"
                        Dim ddec = LookupData.Tables(2).Select("" & evntrelate & "")
                        For Each dr In ddec
                            out_refrence = dr("Remarks")
                            out_notes = ""
                            Exit Sub
                        Next
                        out_refrence = ""
                        out_notes = ""

                    Case "D76"
                        ' Like D30 above, D76 requires both Brief_ID and Ref_ID='R005', but it
                        ' searches table 2 instead of table 0.
                        Dim ddec = LookupData.Tables(2).Select("Brief_ID='" & evntrelate & "' and Ref_ID='R005'")
                        For Each dr In ddec
                            out_refrence = dr("Remarks")
                            out_notes = ""
                            Exit Sub
                        Next
                        out_refrence = ""
                        out_notes = ""

                    Case "D71"
                        Dim ddec = LookupData.Tables(2).Select("" & evntrelate & "'")
                        For Each dr In ddec
                            out_refrence = dr("Remarks")
                            out_notes = "no"
                            Exit Sub
                        Next
                        ' Fallback: table 3 is searched only when table 2 returned no rows. A hit
                        ' in table 2 always wins, even if table 3 also has a match.
                        ddec = LookupData.Tables(3).Select("" & evntrelate & "'")
                        For Each dr In ddec
                            out_refrence = dr("Remarks")
                            out_notes = "no"
                            Exit Sub
                        Next
                        out_refrence = ""
                        out_notes = ""

                    Case "D70"
                        Dim ddec = LookupData.Tables(2).Select("" & evntrelate & "")
                        For Each dr In ddec
                            out_refrence = dr("Remarks")
                            out_notes = ""
                            Exit Sub
                        Next
                        ' Same two-step search as D71. Example: zero rows in table 2 and two rows
                        ' in table 3 yields the first table-3 row's Remarks with out_notes blank.
                        ddec = LookupData.Tables(3).Select("" & evntrelate & "")
                        For Each dr In ddec
                            out_refrence = dr("Remarks")
                            out_notes = ""
                            Exit Sub
                        Next
                        out_refrence = ""
                        out_notes = ""

                    Case "D72"
                        Dim ddec = LookupData.Tables(2).Select("" & evntrelate & "")
                        For Each dr In ddec
                            out_refrence = dr("Remarks")
                            out_notes = ""
                            Exit Sub
                        Next
                        ddec = LookupData.Tables(3).Select("" & evntrelate & "")
                        For Each dr In ddec
                            out_refrence = dr("Remarks")
                            out_notes = ""
                            Exit Sub
                        Next
                        out_refrence = ""
                        out_notes = ""

                    Case "D73"
                        Dim ddec = LookupData.Tables(4).Select("" & evntrelate & "")
                        For Each dr In ddec
                            out_refrence = dr("Remarks")
                            out_notes = ""
                            Exit Sub
                        Next
                        ' D73 falls back from table 4 to table 0 rather than to table 3.
                        ddec = LookupData.Tables(0).Select("" & evntrelate & "")
                        For Each dr In ddec
                            out_refrence = dr("Remarks")
                            out_notes = ""
                            Exit Sub
                        Next
                        out_refrence = ""
                        out_notes = ""

                    Case "D74"
                        ' For existing records D74 reads table 5 instead of table 3 and still
                        ' flags out_notes "no" on a match.
                        Dim ddec = LookupData.Tables(5).Select("" & evntrelate & "'")
                        For Each dr In ddec
                            out_refrence = dr("Remarks")
                            out_notes = "no"
                            Exit Sub
                        Next
                        out_refrence = ""
                        out_notes = ""

                    Case "D75"
                        Dim ddec = LookupData.Tables(5).Select("" & evntrelate & "")
                        For Each dr In ddec
                            out_refrence = dr("Remarks")
                            out_notes = ""
                            Exit Sub
                        Next
                        out_refrence = ""
                        out_notes = ""

                    Case ""
                        Dim ddec = LookupData.Tables(0).Select("" & evntrelate & "")
                        For Each dr In ddec
                            out_refrence = dr("Remarks")
                            out_notes = ""
                            Exit Sub
                        Next
                        out_refrence = ""
                        out_notes = ""

                    Case ""
                        Dim ddec = LookupData.Tables(0).Select("" & evntrelate & "'")
                        For Each dr In ddec
                            out_refrence = dr("Remarks")
                            out_notes = ""
                            Exit Sub
                        Next
                        out_refrence = ""
                        out_notes = ""

                    Case ""
                        Dim ddec = LookupData.Tables(0).Select("" & evntrelate & "'")
                        For Each dr In ddec
                            out_refrence = dr("Remarks")
                            out_notes = ""
                            Exit Sub
                        Next
                        ddec = LookupData.Tables(0).Select("" & evntrelate & "'")
                        For Each dr In ddec
                            out_refrence = dr("Remarks")
                            out_notes = ""
                            Exit Sub
                        Next
                        out_refrence = ""
                        out_notes = ""

                    Case ""
                        Dim ddec = LookupData.Tables(0).Select("Brief_ID='" & evntrelate & "")
                        For Each dr In ddec
                            If reldates.ToString.Trim = "" Then
                                out_refrence = dr("Remarks")
                                out_notes = ""
                                Exit Sub
                            End If
                            out_refrence = dr("Remarks")
                            out_notes = ""
                            Exit Sub
                        Next
                        out_refrence = ""
                        out_notes = ""

                    Case ""
                        Dim ddec = LookupData.Tables(0).Select("Brief_ID='" & evntrelate & "")
                        For Each dr In ddec
                            If reldates.ToString.Trim = "" Then
                                out_refrence = dr("Remarks")
                                out_notes = "no"
                                Exit Sub
                            End If
                            out_refrence = dr("Remarks")
                            out_notes = "no"
                            Exit Sub
                        Next
                        out_refrence = ""
                        out_notes = ""

                    ' Unlisted codes give blank outputs here too.
                    Case Else
                        out_refrence = ""
                        out_notes = ""
                End Select
            Catch ex As Exception
                ' This Catch mirrors the one in the "New" branch, leaving both outputs blank.
                out_refrence = ""
                out_notes = ""
            End Try

        End If

    End Sub


    ''' <summary>
    ''' Returns a two-element ArrayList: index 0 holds the value read from the table named by
    ''' GLB_Formername_Ref, and index 1 holds the value from PAS_Sch3_Intangibles. Both are read for
    ''' Brief_ID 'Th002' and the given scheduleQuarter.
    ''' </summary>
    Private Function LoadAssetList(ByVal scheduleQuarter As String) As ArrayList
        ' The auxiliary remote object is initialised on every call, before any query, so the
        ' scalar calls below run against the connection built from ConnectionString and CompanyId.
        _auxRemote.InitialiseConn(Connection, ConnectionString & CompanyId & "", GLB_Formertable, GLB_CIN_ID)
        ' If an exception is thrown, the empty Catch lets execution reach the end of the function
        ' with this Nothing still set. Callers must check for Nothing before indexing the list.
        LoadAssetList = Nothing
        Dim frmSchdQry As String = ""
        Dim frm3Qry As String = ""
        Dim FrmMaxDate As String = ""
        Dim Frm3MaxDate As String = ""

        Try
            ' When Original is "No" each query returns max(Trans_Year). When Original converts to
            ' a number of zero or more, each query returns Qtr_Date instead. A non-numeric value
            ' other than "No" makes CDbl throw, and the function returns Nothing.
            If Original = "No" Then
                ' Doubling single quotes keeps a quarter name containing an apostrophe inside the
                ' SQL string literal. Example: A'B is sent as 'A''B'.
                frmSchdQry = "select max(Trans_Year) From " + GLB_Formername_Ref + " where Brief_ID='Th002' and Neverque_Name='" + Replace(scheduleQuarter, "'", "''") + "'"
                frm3Qry = "select max(Trans_Year) From PAS_Sch3_Intangibles where Brief_ID='Th002' and Neverque_Name='" + Replace(scheduleQuarter, "'", "''") + "'"
            ElseIf CDbl(Original) >= 0 Then
                frmSchdQry = "select Qtr_Date From " + GLB_Formername_Ref + " where Brief_ID='Th002' and Neverque_Name='" + Replace(scheduleQuarter, "'", "''") + "'"
                frm3Qry = "select Qtr_Date From PAS_Sch3_Intangibles where Brief_ID='Th002' and Neverque_Name='" + Replace(scheduleQuarter, "'", "''") + "'"
            End If

            ' Both queries always run. Only the first result decides whether either value is
            ' copied into the list.
            Dim frmMaxValue As Object = _auxRemote.executeScalarNew(Connection, frmSchdQry, ConnectionStatus, Nothing)
            Dim frm3MaxValue As Object = _auxRemote.executeScalarNew(Connection, frm3Qry, ConnectionStatus, Nothing)
            ' If the first scalar is Nothing, both entries stay as empty strings, even when the
            ' second query returned a value.
            If frmMaxValue IsNot Nothing Then
                FrmMaxDate = CStr(frmMaxValue)
                Frm3MaxDate = CStr(frm3MaxValue)
            End If
            ' Add returns the new index (0, then 1), and those indexes are not used. The insertion
            ' order is what callers rely on.
            Dim arr_All_lores As New ArrayList

            Dim list_1 = arr_All_lores.Add(FrmMaxDate)
            Dim list_2 = arr_All_lores.Add(Frm3MaxDate)

            Return arr_All_lores
        Catch ex As Exception
        End Try


    End Function

    ''' <summary>
    ''' Runs _reportTitle with a party number appended. The first combo entry selects Current and
    ''' any other entry selects Original. Errors reported by the remote call are shown to the user,
    ''' and exceptions inside the Try are shown to the user as well.
    ''' </summary>
    Private Function SaveAssets(ByVal remoteObj As RemoteClass.RemoteServer)
        ' memParty is an Integer, so the Current or Original value is converted to a whole number
        ' before it is appended to the query text.
        Dim memParty As Integer
        ' Only index 0 maps to Current. Every other selection, including -1 when nothing is
        ' selected, uses Original.
        If WebCombo1.SelectedIndex = 0 Then
            memParty = Current
        Else
            memParty = Original

        End If

        Try

            ' Example: with memParty 3 the statement sent is the text of _reportTitle followed
            ' directly by "3", with no separator added.
            Dim sQuery As String = "" & _reportTitle & "" & memParty.ToString()
            ' Insert Query
            If remoteObj.ExecuteNonQueryNew(Connection, sQuery, ConnectionStatus, Nothing) >= 0 And ConnectionStatus.ToString = "" Then


            Else
                ' Reached when the call reports a negative row count or leaves status text in
                ' ConnectionStatus. That status text is what the user sees. Because And does not
                ' short-circuit, both conditions are evaluated after the query has run.
                Dim errmsg As DialogResult = ClsInformationMsg.ShowMsg(ConnectionStatus)
            End If


        Catch ex As Exception
            ' The exception message is shown instead of being raised, so the caller does not learn
            ' of the failure. The function has no Return, so it yields Nothing in every case.
            Dim exmsg As DialogResult = ClsInformationMsg.ShowMsg(ex.Message)
        End Try


    End Function

End Class
