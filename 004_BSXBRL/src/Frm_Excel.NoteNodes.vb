' Builds the taxonomy tree grid recursively from a parent/child DataTable. Each child row of a
' given parent becomes a TreeGridNode, is filtered by its Submission, Category and Subject, and
' gets an image index and an ArrayList Tag holding its ID and element attributes. Amount columns
' 11 to 13 are summed from the Amounts table, or from the Notes table while the form-level
' _isSaving flag is set. Each node is mirrored as a row in dt_taxonomy before its own children are
' added by the recursive call. Because _isSaving and _rowCounter live on the form, they carry over
' between siblings and recursion levels, so the order of visiting matters.
Imports AdvancedDataGridView
Imports App

Partial Public Class Frm_Excel
    Inherits Form

    ''' <summary>
    ''' Adds the children of row under tr. lo is the dt_taxonomy counter of the parent node and is
    ''' stored in each child's dt_taxonomy row.
    ''' </summary>
    Private Sub AddTaxonomyNodes(row As DataRow, tr As TreeGridNode, dt As DataTable, Optional searchtext As String = "", Optional lo As Integer = 0)
        Try
            Dim dr_list() As DataRow
            ' searchtext narrows only this level. The recursive call passes "", so every
            ' descendant of a matching row is loaded unfiltered, subject to the other skips below.
            If searchtext = "" Then
                ' Children are picked by Parent equal to this row's ID and come back ordered by
                ' Order1, which sets the sibling order in the grid.
                dr_list = dt.Select(CStr("Parent=" & row.Item("ID")), "Order1")
            Else
                dr_list = dt.Select(CStr("Label like '%" & SessionState.ToText(searchtext) & "%' and Parent=" & row.Item("ID")), "Order1")
            End If
            For Each row_c As DataRow In dr_list
                ' Each row has its own Try, so a failing row reports an error and the loop goes on
                ' with its siblings.
                Try
                    ' Set to True for rows outside the listed text categories. Such a node is
                    ' removed later if it ends up with no children.
                    Dim bool_tmp As Boolean = False
                    If LCase(CStr(row_c.Item("Submission"))).Contains(LCase("styles.Revalulation")) Then
                        Continue For
                    End If
                    ' When FooterText is "en", rows whose Submission appears in _columnHeaders get
                    ' neither a node nor a dt_taxonomy row.
                    If LCase(AppSettings.FooterText) = LCase("en") And _columnHeaders.Contains(CStr(row_c.Item("Submission"))) Then
                        Continue For
                    End If
                    ' Every Category test trims and lowercases the cleaned value before matching,
                    ' so case and padding in the data don't matter.
                    If LCase(Trim(SessionState.Clean(row_c.Item("Category")))).Contains("styles.variancereason.text") = False And
                       LCase(Trim(SessionState.Clean(row_c.Item("Category")))).Contains("styles.discount.text") = False And
                       LCase(Trim(SessionState.Clean(row_c.Item("Category")))).Contains("styles.method.text") = False And
                       LCase(Trim(SessionState.Clean(row_c.Item("Category")))).Contains(LCase("styles.RevaluationMethod.Text")) = False And
                       LCase(Trim(SessionState.Clean(row_c.Item("Category")))).Contains(LCase("styles.RevaluationReminder.Text")) = False And
                       LCase(Trim(SessionState.Clean(row_c.Item("Category")))).Contains(LCase("styles.EffectAllocation.Text")) = False And
                       LCase(Trim(SessionState.Clean(row_c.Item("Category")))).Contains(LCase("styles.IncomeTax.Text")) = False And
                       LCase(Trim(SessionState.Clean(row_c.Item("Subject")))).Contains(LCase("Separator")) = False Then
                        bool_tmp = True
                        ' The row is a candidate for skipping only if it has no Styles entry, a
                        ' zero Value, a parent other than "styles" and a non-total Category. Even
                        ' then it is kept when HasMatchingRecord finds a record for its Name and
                        ' ID.
                        If AppSettings.ExportData.Tables("Styles").Select("ID=" & Trim(SessionState.Clean(row_c.Item("ID")))).Length < 1 And
                           CDbl(SessionState.Clean(row_c.Item("Value"))) = 0 And
                           Trim(LCase(SessionState.Clean(row_c.Item("Parent")))) <> "styles" And
                           LCase(Trim(SessionState.Clean(row_c.Item("Category")))).Contains(LCase("Total")) = False Then
                            If Not HasMatchingRecord(CStr(row_c.Item("Name")), CInt(row_c.Item("ID"))) Then
                                Continue For
                            End If
                        End If
                    End If

                    Dim tr2 As TreeGridNode = tr.Nodes.Add("")
                    ' ntr is the node just added, taken as the last entry in tr.Nodes.
                    Dim ntr As TreeGridNode = tr.Nodes.Item(tr.Nodes.Count - 1)
                    Dim ostyle As String = CStr(row_c.Item("Submission"))
                    ' The first match wins. "styles." takes image 1, then "Impairments" takes 8,
                    ' then a record for the Name takes 16, and image 2 is the fallback.
                    If CStr(row_c.Item("Submission")).Contains("styles.") Then
                        ntr.ImageIndex = 1
                    ElseIf CStr(row_c.Item("Submission")).Contains("Impairments") Then
                        ntr.ImageIndex = 8
                    ElseIf HasRecordForName(CStr(row_c.Item("Name"))) Then
                        ntr.ImageIndex = 16
                    Else
                        ntr.ImageIndex = 2
                    End If
                    If Trim(LCase(SessionState.Clean(row_c.Item("Parent")))) = "styles" Then
                        _selectedPath = CStr(row_c.Item("Label"))
                        ' Keeps the text after the first colon. For example, "styles.x: Cash"
                        ' becomes "Cash". With no colon, IndexOf gives -1, so the whole string is
                        ' kept, trimmed.
                        ostyle = Trim(ostyle.Substring(ostyle.IndexOf(":") + 1))
                    End If

                    Dim bw As String
                    Dim drnl() As DataRow
                    ' The MonoSpaceTab override applies only to balance and income rows whose
                    ' ostyle is not "equity" and contains none of "styles.", "Impairments" or
                    ' "table.". NOLINE gives image 1 and OTHERPRE gives image 5; any other Type
                    ' keeps the earlier image.
                    If CStr(row_c.Item("Table")) = "balance" OrElse CStr(row_c.Item("Table")) = "income" Then
                        If ostyle <> "equity" Then
                            If Not ostyle.Contains("styles.") Then
                                If Not ostyle.Contains("Impairments") Then
                                    If Not ostyle.Contains("table.") Then
                                        drnl = AppSettings.ExportData.Tables("MonoSpaceTab").Select("Address='" & SessionState.ToStr(SessionState.Clean(row_c.Item("Label"))) & "' and Table='" & SessionState.ToStr(SessionState.Clean(row_c.Item("Table"))) & "'")
                                        If drnl.Length > 0 Then
                                            If UCase(SessionState.Clean(drnl(0).Item("Type"))) = "NOLINE" Then
                                                ntr.ImageIndex = 1
                                            ElseIf UCase(SessionState.Clean(drnl(0).Item("Type"))) = "OTHERPRE" Then
                                                ntr.ImageIndex = 5
                                            End If
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If
                    If ntr.Cells.Count > 2 Then
                        ntr.Cells.Item(0).Value = ostyle
                    End If
                    ' Tag layout: 0 ID, 1 D/C or raw Balance, 2 Weight, 3 Scale, 4 Name, 5 Period,
                    ' 6 Type, 7 Balance, 8 Precision. Later code reads Tag(4) as the Name.
                    ntr.Tag = New ArrayList
                    ntr.Tag.Add(row_c.Item("ID"))
                    bw = CStr(row_c.Item("Name"))
                    Try
                        ' Tag entries 1 to 8 and cells 0 to 2 are filled only when the node has
                        ' more than 9 cells.
                        If ntr.Cells.Count > 9 Then
                            ntr.Cells.Item(0).Value = ostyle
                            ntr.Cells.Item(1).Value = LCase(Trim(CStr(row_c.Item("Label"))))
                            If AppSettings.ExportData.Tables("Elements").Select("Name='" & SessionState.ToStr(bw) & "'").Length > 0 Then
                                Dim dr As DataRow = AppSettings.ExportData.Tables("Elements").Select("Name='" & SessionState.ToStr(bw) & "'")(0)
                                If LCase(Trim(SessionState.Clean(row_c.Item("Balance")))) = "debit" Then
                                    ntr.Tag.Add("D")
                                ElseIf LCase(Trim(SessionState.Clean(row_c.Item("Balance")))) = "credit" Then
                                    ntr.Tag.Add("C")
                                Else
                                    ntr.Tag.Add(row_c.Item("Balance"))
                                End If
                                ntr.Tag.Add(CDbl(SessionState.Clean(dr.Item("Weight"))))
                                ntr.Tag.Add(CDbl(SessionState.Clean(dr.Item("Scale"))))
                                ntr.Tag.Add(bw)
                                ntr.Tag.Add(SessionState.Clean(row_c.Item("Period")))
                                ntr.Tag.Add(SessionState.Clean(row_c.Item("Type")))
                                ntr.Tag.Add(SessionState.Clean(row_c.Item("Balance")))
                                ntr.Tag.Add(CDbl(SessionState.Clean(dr.Item("Precision"))))
                                If Trim(SessionState.Clean(dr.Item("Label"))) <> "" Then
                                    ntr.Cells.Item(2).Value = Trim(SessionState.Clean(dr.Item("Label")))
                                Else
                                    ' The label falls back to the lowercased cell 1 with known
                                    ' prefixes and suffixes removed. For example,
                                    ' "table.assets.description" becomes "assets".
                                    ntr.Cells.Item(2).Value = Replace(Replace(Replace(Replace(Replace(Trim(SessionState.Clean(ntr.Cells.Item(1).Value)), "table.", ""), "styles.", ""), ".text", ""), ".description", ""), "impairments", "")
                                End If
                            Else
                                If LCase(Trim(SessionState.Clean(row_c.Item("Balance")))) = "debit" Then
                                    ntr.Tag.Add("D")
                                ElseIf LCase(Trim(SessionState.Clean(row_c.Item("Balance")))) = "credit" Then
                                    ntr.Tag.Add("C")
                                Else
                                    ntr.Tag.Add(row_c.Item("Balance"))
                                End If
                                ' With no Elements row, Weight, Scale and Precision are 0, and
                                ' Period, Type and Balance are stored uncleaned.
                                ntr.Tag.Add(0)
                                ntr.Tag.Add(0)
                                ntr.Tag.Add(bw)
                                ntr.Tag.Add(row_c.Item("Period"))
                                ntr.Tag.Add(row_c.Item("Type"))
                                ntr.Tag.Add(row_c.Item("Balance"))
                                ntr.Tag.Add(0)
                                ntr.Cells.Item(2).Value = Replace(Replace(Replace(Replace(Replace(Trim(SessionState.Clean(ntr.Cells.Item(1).Value)), "table.", ""), "styles.", ""), ".text", ""), ".description", ""), "impairments", "")
                            End If
                            ' LoadNodeValue is called only after the Tag and cells 0 to 2 are in
                            ' place.
                            LoadNodeValue(ntr)
                        End If
                    Catch ex As Exception
                        SessionState.ShowError("Error while filling node: " & ex.Message)
                    End Try

                    ' The row's own Weight is appended after the element fields, so it lands at
                    ' index 9 when the branch above ran.
                    ntr.Tag.Add(CDbl(SessionState.Clean(row_c.Item("Weight"))))
                    Dim test As Boolean = CStr(row_c.Item("Submission")).Contains("styles.equities.table.Full")
                    Try
                        If ntr.Cells.Count > 13 Then
                            ntr.Cells.Item(11).Value = ""
                            ntr.Cells.Item(12).Value = ""
                            ntr.Cells.Item(13).Value = ""
                            Dim ff As String = ""
                            ' A non-empty Internal value narrows the Amounts match to this node's
                            ' label as well as its Name.
                            If Trim(SessionState.Clean(row_c.Item("Internal"))) <> "" Then
                                ff = "Name='" & SessionState.ToStr(ntr.Tag(4)) & "' and Label='" & SessionState.ToStr(ntr.Cells.Item(1).Value) & "'"
                            Else
                                ff = "Name='" & SessionState.ToStr(ntr.Tag(4)) & "'"
                            End If
                            ' Three passes use the same filter with a different AppSettings
                            ' suffix, feeding cells 11, 12 and 13. Val("") is 0, so amounts 100
                            ' and -40 give 60.
                            Dim qdr As DataRow() = AppSettings.ExportData.Tables("Amounts").Select(ff & AppSettings.DefaultDateFormat)
                            For Each dr_q As DataRow In qdr
                                ntr.Cells.Item(11).Value = Val(ntr.Cells.Item(11).Value) + CDbl(CStr(dr_q.Item("Amount")))
                            Next
                            Dim qdr2 As DataRow() = AppSettings.ExportData.Tables("Amounts").Select(ff & AppSettings.DefaultNumberFormat)
                            For Each dr_q As DataRow In qdr2
                                ntr.Cells.Item(12).Value = Val(ntr.Cells.Item(12).Value) + CDbl(CStr(dr_q.Item("Amount")))
                            Next
                            Dim qdr3 As DataRow() = AppSettings.ExportData.Tables("Amounts").Select(ff & AppSettings.DefaultCurrencyFormat)
                            For Each dr_q As DataRow In qdr3
                                ntr.Cells.Item(13).Value = Val(ntr.Cells.Item(13).Value) + CDbl(CStr(dr_q.Item("Amount")))
                            Next

                            ' _isSaving is sticky. Once HasNoteForCode is true for some row, it
                            ' stays set for later nodes until a Name matches below.
                            If Not _isSaving Then
                                _isSaving = HasNoteForCode(Trim(SessionState.Clean(row_c.Item("Internal"))))
                            End If

                            If _isSaving Then
                                ' Example: Name "x_abc" with Internal "Note ABC". parts(1) is
                                ' "abc", and removing NOTE and spaces from "NOTE ABC" gives "abc",
                                ' so they match and rw is "NoteABC".
                                Dim parts As String() = CStr(ntr.Tag(4)).Split(New String() {"_"}, StringSplitOptions.None)
                                If parts.Length > 1 Then
                                    Dim ot As String = Trim(SessionState.Clean(row_c.Item("Internal")))
                                    If Replace(LCase(UCase(parts(1))), " ", "") = Replace(LCase(Trim(Replace(UCase(ot), "NOTE", ""))), " ", "") Then
                                        _isSaving = False
                                        ntr.Cells.Item(11).Value = ""
                                        ntr.Cells.Item(12).Value = ""
                                        ntr.Cells.Item(13).Value = ""
                                        Dim rw As String = "Note" & Trim(UCase(parts(1)))
                                        ff = "Code='" & SessionState.ToStr(rw) & "' and Internal='" & SessionState.ToStr(ot) & "'"
                                        ' Notes amounts replace the Amounts sums. Only non-zero
                                        ' sums are written, so a zero total leaves its cell empty.
                                        Dim ss As Double = CDbl(SessionState.Clean(AppSettings.ExportData.Tables("Notes").Compute("Sum(Amount)", ff & AppSettings.DefaultDateFormat)))
                                        Dim xx As Double = CDbl(SessionState.Clean(AppSettings.ExportData.Tables("Notes").Compute("Sum(Amount)", ff & AppSettings.DefaultNumberFormat)))
                                        Dim yr As Double = CDbl(SessionState.Clean(AppSettings.ExportData.Tables("Notes").Compute("Sum(Amount)", ff & AppSettings.DefaultCurrencyFormat)))
                                        If Val(ss) <> 0 Then
                                            ntr.Cells.Item(11).Value = Val(ss)
                                        End If
                                        If Val(xx) <> 0 Then
                                            ntr.Cells.Item(12).Value = Val(xx)
                                        End If
                                        If Val(yr) <> 0 Then
                                            ntr.Cells.Item(13).Value = Val(yr)
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    Catch ex As Exception
                        SessionState.ShowError("Error while reading amounts: " & ex.Message)
                    End Try

                    ' _rowCounter is form-level, so every dt_taxonomy row gets a distinct number
                    ' across the whole recursion.
                    _rowCounter += 1
                    ' Stores the parent's counter lo, the parent node's cell 0, the Name from
                    ' Tag(4), and the cell 11 amount as a Double.
                    dt_taxonomy.Rows.Add(_rowCounter, Val(row_c.Item("ID")), lo, Val(row_c.Item("Level")), row_c.Item("Submission"), tr.Cells.Item(0).Value, row_c.Item("Table"), ntr.Tag(4), "", "", "", CDbl(SessionState.Clean(ntr.Cells.Item(11).Value)), row_c.Item("Label"))
                    ' Recursion runs after this node's row is stored and passes _rowCounter as lo,
                    ' so each grandchild row points at this row's number.
                    AddTaxonomyNodes(row_c, ntr, dt, "", _rowCounter)

                    ' Keep-or-remove is decided only after the recursion, since that is when the
                    ' child count is known.
                    If ntr.HasChildren Then
                        ' Nodes with children get one extra blank child node.
                        ntr.Nodes.Add(New TreeGridNode)
                        ' Paths and expand keys are recorded under the Name only when the key
                        ' isn't already present, so the first node with a given Name wins.
                        If _fullPathTable.Item(CStr(ntr.Tag(4))) Is Nothing Then
                            _fullPathTable.Add(CStr(ntr.Tag(4)), tgv_Taxonomy.FullIndexPath(ntr))
                        End If
                        If _expandedNodes.Item(CStr(ntr.Tag(4))) Is Nothing Then
                            _expandedNodes.Add(CStr(ntr.Tag(4)), _keyPrefix)
                        End If
                    ElseIf bool_tmp Then
                        ' Childless prunable nodes are removed from the tree, but the dt_taxonomy
                        ' row added above stays.
                        tr.Nodes.Remove(ntr)
                    Else
                        If _fullPathTable.Item(CStr(ntr.Tag(4))) Is Nothing Then
                            _fullPathTable.Add(CStr(ntr.Tag(4)), tgv_Taxonomy.FullIndexPath(ntr))
                        End If
                        If _expandedNodes.Item(CStr(ntr.Tag(4))) Is Nothing Then
                            _expandedNodes.Add(CStr(ntr.Tag(4)), _keyPrefix)
                        End If
                    End If
                Catch ex As Exception
                    SessionState.ShowError("Error while adding node: " & ex.Message)
                End Try
            Next

        Catch ex As Exception
            ' The outer handler covers failures of the first Select, such as a bad filter built
            ' from searchtext, and ends this level.
            SessionState.ShowError("Error while loading taxonomy: " & ex.Message)
        End Try
    End Sub

End Class
