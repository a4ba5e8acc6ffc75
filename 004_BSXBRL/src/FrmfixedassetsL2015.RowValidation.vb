' Checks the asset worksheet in ExcelObj in three stages, all inside one function. First it asks
' the user about column-11 entries that should come after an earlier one. Next it looks up stored
' tag rows for fixed row ranges, and any match ends the check early. Last it colours code cells
' blue when they fail a pattern check, in columns 12 to 35 and, when adjustments are ticked, in
' Excel_AI. The stages share AssetId, EditMode, the tag tables and a running count of failing
' cells, and only that count can make the function return True.
Imports System.Data.SqlClient
Imports System.Data.OleDb
Imports System.Runtime.InteropServices
Imports System.Drawing.Printing

Partial Public Class FrmfixedassetsL2015
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns True only when the highlight passes found at least one failing cell and the warning
    ''' was shown. It returns False in every other case: no failures, the user answered No, a tag
    ''' row was found in a scanned range, or an exception was caught.
    ''' </summary>
    Private Function HighlightFixedAssetRows() As Boolean
        ' Counts cells turned blue because a code check failed, across both the worksheet pass and
        ' the Excel_AI pass. Blue cells in unchecked columns are not counted.
        Dim count As Integer = 0
        Try
            Dim a, c As Integer
            ' The first loop always runs and sets c to 11 before any cell is read. So every later
            ' stage, including the Excel_AI blank-row test, reads column 11 rather than 5.
            c = 5

            ' Each non-empty column-11 cell in rows 5 to 10 is compared with every non-empty
            ' column-11 cell below it, down to row 200.
            For a = 5 To 10
                c = 11
                If Len(Trim(CStr(ExcelObj.Cells(a, c).Value))) > 0 Then
                    Dim cmd As String = ExcelObj.Cells(a, c).Value
                    ' Item 3 of the parsed cell becomes asfbdr, the Position used for form
                    ' lookups. For example, if item 3 is "7", the filter uses Position='7'. A
                    ' short list or non-numeric item throws, which the Catch handles.
                    Dim astr As ArrayList = GetAssetList(ExcelObj.Cells(a, c).Value)
                    Dim asfbdr As Integer = CInt(astr.Item(3))
                    Dim d As Integer
                    ' Starting at a + 1 keeps a cell from being compared with itself.
                    For d = (a + 1) To 200
                        If Len(Trim(CStr(ExcelObj.Cells(d, c).Value))) > 0 Then
                            Dim sr As DataRow()
                            ' Takes every form row for this AssetId at Position asfbdr. When there
                            ' are none, the loop below does nothing and no question is asked.
                            sr = tagmemberfoldart_CSXBRLforms1.Select("formno='" & AssetId & "' and Position='" & asfbdr & "' ")
                            Dim ectyoor As DataRow
                            For Each ectyoor In sr
                                Dim asder As ArrayList
                                asder = GetAssetList(ExcelObj.Cells(d, c).Value)
                                Dim Esrd As Integer = ProjectXML_L1_parts_Find(asder.Item(2))
                                ' Both labels index (0) of a fresh Select. A missing form row at
                                ' either Position throws, which is caught below and ends with
                                ' False.
                                Dim label1 As String = ProjectXML_L1_parts_Label(tagmemberfoldart_CSXBRLforms1.Select("formno='" & AssetId & "' and Position='" & asfbdr & "' ")(0).Item("data"))
                                Dim label2 As String = ProjectXML_L1_parts_Label(tagmemberfoldart_CSXBRLforms1.Select("formno='" & AssetId & "' and Position='" & asder.Item(2) & "' ")(0).Item("data"))
                                ' Flags the later cell when its own item 3, or the Find result for
                                ' its item 2, equals item 3 of the stored row's data. VB's Or
                                ' evaluates both sides.
                                If GetAssetList(ExcelObj.Cells(d, c).Value).Item(3) = CInt(GetAssetList(ectyoor.Item("data")).Item(3)) Or Esrd = CInt(GetAssetList(ectyoor.Item("data")).Item(3)) Then
                                    ' Answering Yes ignores this conflict and keeps scanning. No
                                    ' ends the whole check with False.
                                    Dim result = MessageBox.Show("Enter " & vbNewLine & label2 & vbNewLine & " after " & vbNewLine & label1 & vbNewLine & "Wish to ignore this information..!", "CSXBRL", MessageBoxButtons.YesNo, MessageBoxIcon.Information)
                                    If result = DialogResult.Yes Then


                                    Else
                                        Return False


                                    End If
                                End If

                            Next
                            ' Second pass over the same form rows. It matches only on item 3 and
                            ' names both the Esrd part and the later cell's part in the message.
                            Dim sr1 As DataRow()
                            sr1 = tagmemberfoldart_CSXBRLforms1.Select("formno='" & AssetId & "' and Position='" & asfbdr & "' ")
                            Dim erty As DataRow
                            For Each erty In sr1
                                Dim asder As ArrayList
                                asder = GetAssetList(ExcelObj.Cells(d, c).Value)
                                Dim Esrd As Integer = ProjectXML_L1_parts_Find(asder.Item(2))
                                Dim label1 As String = ProjectXML_L1_parts_Label(tagmemberfoldart_CSXBRLforms1.Select("formno='" & AssetId & "' and Position='" & asfbdr & "' ")(0).Item("data"))
                                Dim label2 As String = ProjectXML_L1_parts_Label(tagmemberfoldart_CSXBRLforms1.Select("formno='" & AssetId & "' and Position='" & asder.Item(2) & "' ")(0).Item("data"))
                                ' label3 needs a form row at Position Esrd, so a Find result with
                                ' no form row raises an exception here even when no message would
                                ' be shown.
                                Dim label3 As String = ProjectXML_L1_parts_Label(tagmemberfoldart_CSXBRLforms1.Select("formno='" & AssetId & "' and Position='" & Esrd & "' ")(0).Item("data"))
                                If GetAssetList(ExcelObj.Cells(d, c).Value).Item(3) = CInt(GetAssetList(erty.Item("data")).Item(3)) Then
                                    Dim result = MessageBox.Show("Enter " & vbNewLine & label3 & "/" & label2 & vbNewLine & " after " & vbNewLine & label1 & vbNewLine & "Wish to ignore this information..!", "CSXBRL", MessageBoxButtons.YesNo, MessageBoxIcon.Information)
                                    If result = DialogResult.Yes Then


                                    Else
                                        Return False


                                    End If
                                End If

                            Next

                        End If


                    Next

                End If

            Next

            ' Rows 11 to 15 use the row number itself as the Position in db_Connect.tagData2015. A
            ' found row is passed to ProjectXML_L1_parts_record with 46 and its own item 4, and
            ' the scan goes on without returning.
            For a = 11 To 15
                Dim cmd As String = ExcelObj.Cells(a, c).Value
                If ExcelObj.Cells(a, c).Value <> Nothing Then
                    Dim COLT1_formdata1 As DataRow() = db_Connect.tagData2015.Select(("formno='" & AssetId & "' and Position='" & a & "'"))
                    If COLT1_formdata1.Count > 0 Then
                        ' Braces and # are removed before splitting, so "{x#y}" is parsed as "xy".
                        Dim ertys As String = COLT1_formdata1(0).Item("data").Replace("{", "").Replace("}", "").Replace("#", "")
                        Dim cmd1202 As String = ertys
                        Dim asdf1 As ArrayList = GetAssetList(ertys)
                        Dim dfgd As DataRow = ProjectXML_L1_parts_record(asdf1.Item(2), asdf1.Item(3), 46, asdf1.Item(4))
                    End If

                End If
            Next


            ' Rows 17 to 27: the first row that has a non-empty cell and a stored tag row is sent
            ' to ProjectXML_L1_parts_record with 48 and AssetDataSet. The function then returns
            ' False at once, skipping every later range and both highlight passes.
            For a = 17 To 27
                c = 11
                Dim cmd As String = ExcelObj.Cells(a, c).Value
                If ExcelObj.Cells(a, c).Value <> Nothing Then
                    Dim COLT1_formdata1 As DataRow() = db_Connect.tagData2015.Select(("formno='" & AssetId & "' and Position='" & a & "'"))

                    If COLT1_formdata1.Count > 0 Then
                        Dim ertys As String = COLT1_formdata1(0).Item("data").Replace("{", "").Replace("}", "").Replace("#", "")
                        Dim cmd1202 As String = ertys

                        Dim asdf1 As ArrayList = GetAssetList(ertys)
                        Dim dfgd As DataRow = ProjectXML_L1_parts_record(asdf1.Item(2), asdf1.Item(3), 48, AssetDataSet)
                        Return False
                    End If

                End If
            Next


            ' Same early-return pattern as rows 17 to 27, also with 48, for rows 33 to 39.
            For a = 33 To 39
                Dim cmd As String = ExcelObj.Cells(a, c).Value
                If ExcelObj.Cells(a, c).Value <> Nothing Then

                    Dim COLT1_formdata1 As DataRow() = db_Connect.tagData2015.Select(("formno='" & AssetId & "' and Position='" & a & "'"))

                    If COLT1_formdata1.Count > 0 Then
                        Dim ertys As String = COLT1_formdata1(0).Item("data").Replace("{", "").Replace("}", "").Replace("#", "")
                        Dim cmd1202 As String = ertys

                        Dim asdf1 As ArrayList = GetAssetList(ertys)
                        Dim dfgd As DataRow = ProjectXML_L1_parts_record(asdf1.Item(2), asdf1.Item(3), 48, AssetDataSet)
                        Return False
                    End If

                End If
            Next

            ' Same early-return pattern for rows 44 to 52, passing 50.
            For a = 44 To 52
                Dim cmd As String = ExcelObj.Cells(a, c).Value
                If ExcelObj.Cells(a, c).Value <> Nothing Then
                    Dim COLT1_formdata1 As DataRow() = db_Connect.tagData2015.Select(("formno='" & AssetId & "' and Position='" & a & "'"))
                    If COLT1_formdata1.Count > 0 Then
                        Dim ertys As String = COLT1_formdata1(0).Item("data").Replace("{", "").Replace("}", "").Replace("#", "")
                        Dim cmd1202 As String = ertys
                        Dim asdf1 As ArrayList = GetAssetList(ertys)
                        Dim dfgd As DataRow = ProjectXML_L1_parts_record(asdf1.Item(2), asdf1.Item(3), 50, AssetDataSet)
                        Return False
                    End If

                End If
            Next

            ' Same early-return pattern for rows 58 to 62, passing 49.
            For a = 58 To 62
                Dim cmd As String = ExcelObj.Cells(a, c).Value
                If ExcelObj.Cells(a, c).Value <> Nothing Then
                    Dim COLT1_formdata1 As DataRow() = db_Connect.tagData2015.Select(("formno='" & AssetId & "' and Position='" & a & "'"))
                    If COLT1_formdata1.Count > 0 Then
                        Dim ertys As String = COLT1_formdata1(0).Item("data").Replace("{", "").Replace("}", "").Replace("#", "")
                        Dim cmd1202 As String = ertys
                        Dim asdf1 As ArrayList = GetAssetList(ertys)
                        Dim dfgd As DataRow = ProjectXML_L1_parts_record(asdf1.Item(2), asdf1.Item(3), 49, AssetDataSet)
                        Return False
                    End If

                End If
            Next

            ' Same early-return pattern for rows 64 to 69, passing 51.
            For a = 64 To 69
                Dim cmd As String = ExcelObj.Cells(a, c).Value


                If ExcelObj.Cells(a, c).Value <> Nothing Then
                    Dim COLT1_formdata1 As DataRow() = db_Connect.tagData2015.Select(("formno='" & AssetId & "' and Position='" & a & "'"))

                    If COLT1_formdata1.Count > 0 Then
                        Dim ertys As String = COLT1_formdata1(0).Item("data").Replace("{", "").Replace("}", "").Replace("#", "")
                        Dim cmd1202 As String = ertys

                        Dim asdf1 As ArrayList = GetAssetList(ertys)
                        Dim dfgd As DataRow = ProjectXML_L1_parts_record(asdf1.Item(2), asdf1.Item(3), 51, AssetDataSet)
                        Return False
                    End If

                End If
            Next

            ' Rows 44 to 52 are scanned again with the same lookup, passing 50. Rows 58 to 62 and
            ' 64 to 69 follow the same way.
            For a = 44 To 52
                Dim cmd As String = ExcelObj.Cells(a, c).Value
                If ExcelObj.Cells(a, c).Value <> Nothing Then
                    Dim COLT1_formdata1 As DataRow() = db_Connect.tagData2015.Select(("formno='" & AssetId & "' and Position='" & a & "'"))
                    If COLT1_formdata1.Count > 0 Then
                        Dim ertys As String = COLT1_formdata1(0).Item("data").Replace("{", "").Replace("}", "").Replace("#", "")
                        Dim cmd1202 As String = ertys
                        Dim asdf1 As ArrayList = GetAssetList(ertys)


                        Dim dfgd As DataRow = ProjectXML_L1_parts_record(asdf1.Item(2), asdf1.Item(3), 50, AssetDataSet)
                        Return False
                    End If

                End If
            Next


            For a = 58 To 62
                Dim cmd As String = ExcelObj.Cells(a, c).Value
                If ExcelObj.Cells(a, c).Value <> Nothing Then
                    Dim COLT1_formdata1 As DataRow() = db_Connect.tagData2015.Select(("formno='" & AssetId & "' and Position='" & a & "'"))
                    If COLT1_formdata1.Count > 0 Then
                        Dim ertys As String = COLT1_formdata1(0).Item("data").Replace("{", "").Replace("}", "").Replace("#", "")
                        Dim cmd1202 As String = ertys
                        Dim asdf1 As ArrayList = GetAssetList(ertys)
                        ' This repeat of rows 58 to 62 parses the data but returns False without
                        ' any ProjectXML_L1_parts_record call.
                        Return False
                    End If

                End If
            Next

            For a = 64 To 69
                Dim cmd As String = ExcelObj.Cells(a, c).Value


                If ExcelObj.Cells(a, c).Value <> Nothing Then
                    Dim COLT1_formdata1 As DataRow() = db_Connect.tagData2015.Select(("formno='" & AssetId & "' and Position='" & a & "'"))

                    If COLT1_formdata1.Count > 0 Then
                        Dim ertys As String = COLT1_formdata1(0).Item("data").Replace("{", "").Replace("}", "").Replace("#", "")
                        Dim cmd1202 As String = ertys

                        Dim asdf1 As ArrayList = GetAssetList(ertys)
                        Dim dfgd As DataRow = ProjectXML_L1_parts_record(asdf1.Item(2), asdf1.Item(3), 51, AssetDataSet)
                        Return False
                    End If

                End If
            Next

            ' Last early-return range, rows 71 to 75, passing 52. Reaching the highlight pass
            ' means no range above returned.
            For a = 71 To 75
                Dim cmd As String = ExcelObj.Cells(a, c).Value


                If ExcelObj.Cells(a, c).Value <> Nothing Then
                    Dim COLT1_formdata1 As DataRow() = db_Connect.tagData2015.Select(("formno='" & AssetId & "' and Position='" & a & "'"))

                    If COLT1_formdata1.Count > 0 Then
                        Dim ertys As String = COLT1_formdata1(0).Item("data").Replace("{", "").Replace("}", "").Replace("#", "")
                        Dim cmd1202 As String = ertys

                        Dim asdf1 As ArrayList = GetAssetList(ertys)
                        Dim dfgd As DataRow = ProjectXML_L1_parts_record(asdf1.Item(2), asdf1.Item(3), 52, AssetDataSet)
                        Return False
                    End If

                End If
            Next


            ' Highlight pass over rows 5 to 79 and columns 12 to 35. Every non-empty cell is
            ' recoloured, and only failures in checked columns raise count.
            Dim i, j As Integer
            For i = 5 To 79
                c = 11
                For j = 12 To 35
                    ' Appending "" turns an empty cell's Nothing into a string, so blank cells are
                    ' skipped and keep their colour.
                    If Trim(ExcelObj.Cells(i, j).Value & "") <> "" Then
                        ' In EditMode 1 or 2, columns 14, 17 and 20 are checked with
                        ' IsValidCodeList. Other modes use MatchesCodePatternA for those columns.
                        ' Columns 18, 21, 24 and 25 use MatchesCodePatternB in every mode.
                        If EditMode = 1 Or EditMode = 2 Then
                            If j = 14 Or j = 17 Or j = 20 Then


                                ' Resetting to black first means a cell that now passes loses the
                                ' blue left by an earlier run.
                                ExcelObj.Cells(i, j).Font.Color = Drawing.Color.Black


                                If Not IsValidCodeList(ExcelObj.Cells(i, j).Value) Then
                                    ExcelObj.Cells(i, j).Font.Color = Drawing.Color.Blue
                                    count = count + 1
                                End If
                            ElseIf j = 18 Or j = 21 Or j = 24 Or j = 25 Then

                                ExcelObj.Cells(i, j).Font.Color = Drawing.Color.Black


                                If Not MatchesCodePatternB(ExcelObj.Cells(i, j).Value) Then

                                    ExcelObj.Cells(i, j).Font.Color = Drawing.Color.Blue
                                    count = count + 1
                                End If

                            Else
                                ' Any other non-empty column turns blue without being checked or
                                ' counted, so it never triggers the warning by itself.
                                ExcelObj.Cells(i, j).Font.Color = Drawing.Color.Blue


                            End If
                        Else
                            ' Outside EditMode 1 and 2, the same columns go through
                            ' MatchesCodePatternA. The black-then-blue reset works as above.
                            If j = 14 Or j = 17 Or j = 20 Then


                                ExcelObj.Cells(i, j).Font.Color = Drawing.Color.Black


                                If Not MatchesCodePatternA(ExcelObj.Cells(i, j).Value) Then


                                    ExcelObj.Cells(i, j).Font.Color = Drawing.Color.Blue
                                    count = count + 1
                                End If
                            ElseIf j = 18 Or j = 21 Or j = 24 Or j = 25 Then


                                ExcelObj.Cells(i, j).Font.Color = Drawing.Color.Black


                                If Not MatchesCodePatternB(ExcelObj.Cells(i, j).Value) Then


                                    ExcelObj.Cells(i, j).Font.Color = Drawing.Color.Blue
                                    count = count + 1
                                End If

                            Else

                                ' Unchecked columns are marked blue in this mode too, again
                                ' without counting.
                                ExcelObj.Cells(i, j).Font.Color = Drawing.Color.Blue


                            End If
                        End If
                    End If
                Next
            Next
            ' Adjustment pass on Excel_AI, run only when the checkbox is ticked. For each i from
            ' 12 to 20, it checks the column IsNumberCol(i) in rows 11 to 30.
            If AdjustmentCheckBox.Checked Then
                For i = 12 To 20
                    For j = 11 To 30
                        ' Stops this column at the first row whose column 11 (c) is empty. Rows
                        ' below that blank are not checked for this i.
                        If CStr(Excel_AI.Cells(j, c).Value) = "" Then
                            Exit For
                        End If
                        If EditMode = 1 Or EditMode = 2 Then
                            ' Unlike the main pass, passing cells are set to black here with
                            ' RGB(0, 0, 0). Failing cells turn blue and are counted.
                            If Not IsValidCodeList(CStr(Excel_AI.Cells(j, IsNumberCol(i)).Value)) Then
                                Excel_AI.Cells(j, IsNumberCol(i)).Font.Color = Drawing.Color.Blue
                                count = count + 1
                            Else
                                Excel_AI.Cells(j, IsNumberCol(i)).Font.Color = RGB(0, 0, 0)
                            End If
                        Else
                            ' Outside EditMode 1 and 2, Excel_AI cells are checked with
                            ' MatchesCodePatternA instead of IsValidCodeList.
                            If Not MatchesCodePatternA(CStr(Excel_AI.Cells(j, IsNumberCol(i)).Value)) Then
                                Excel_AI.Cells(j, IsNumberCol(i)).Font.Color = Drawing.Color.Blue
                                count = count + 1
                            Else
                                Excel_AI.Cells(j, IsNumberCol(i)).Font.Color = RGB(0, 0, 0)
                            End If
                        End If

                    Next
                Next

            End If

            ' One warning covers all failures. For example, two blue-failing cells give count 2,
            ' one message box and True. With zero failures the result is False and nothing is
            ' shown.
            If count > 0 Then
                Dim result As DialogResult = MessageBox.Show("Earlier Years are mandatory", "CSXBRL", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Return True
            End If

            Return False

        Catch ex As Exception
            ' After the message, control leaves the Try with no Return, so the function yields
            ' Boolean's default, False.
            MsgBox(ex.ToString)
        End Try


    End Function

End Class
