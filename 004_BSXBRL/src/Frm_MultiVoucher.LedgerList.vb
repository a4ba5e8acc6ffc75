' Fills the lst_Ledger1 list view with the leaf ledgers of the Table_Names table in _auxDataSet,
' and reads and writes a one-line text value kept in brasatia.txt beside the executable.
' loadledgerlist picks one of five branches by the value of WebCombo1, resets _voucherBll and
' _accountList, and adds one item per ledger that no row names as its parent. LoadText and
' SaveText share the _currentText field: LoadText fills it from the file's first line and SaveText
' writes it back, and both ignore any I/O error.
Imports System.IO
Imports Brasatia.CGST.ENTITY.Transaction
Imports Brasatia.CGST.DALC.Transaction

Partial Public Class Frm_MultiVoucher
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Reset to a new, empty ArrayList by every branch of loadledgerlist.
    ''' </summary>
    Dim _accountList As ArrayList

    ''' <summary>
    ''' Rebuilds lst_Ledger1 from scratch. Every branch scans all rows, keeps only those whose
    ''' Ledger Name is no row's Parent_Group, and adds one item per kept row. Each item has four
    ''' columns: the display text, two empty subitems, and a hidden column 3 whose text varies by
    ''' branch while its Tag always holds the display text.
    ''' </summary>
    Public Sub loadledgerlist()
        lst_Ledger1.Items.Clear()
        ' Chooses the branch below, and the branches differ only in what the item Tag and hidden
        ' column 3 hold.
        Dim FF As Integer = WebCombo1.WebItems_StringValue
        ' Width 0 hides column 3 from the user while its text and Tag stay readable by code.
        lst_Ledger1.Columns(3).Width = 0
        lst_Ledger1.Columns(0).Width = lst_Ledger1.Width - 25
        Select Case FF
            Case 0
                _voucherBll = New Vouchers_BLL
                _accountList = New ArrayList
                Dim LED() As DataRow
                Try
                    ' An empty filter returns every row, sorted descending by Ledger Name;
                    ' Items.Add appends, so items go in that order.
                    LED = _auxDataSet.Tables(Table_Names).Select("", "Ledger Name desc")
                    For Each dr As DataRow In LED

                        ' Doubling single quotes escapes them inside the filter literal: a ledger
                        ' named Bank's Fee gives Parent_Group = 'Bank''s Fee'. A nonzero count
                        ' means the row is another row's parent group, so it is skipped. A DBNull
                        ' Ledger Name makes CStr throw, which the Catch below reports.
                        If _auxDataSet.Tables(Table_Names).Select("Parent_Group = '" & Replace(CStr(dr("Ledger Name")), "'", "''") & "'").Length = 0 Then

                            ' Display text is the trimmed name alone when Parent_Group is blank or
                            ' equals the name, otherwise the name with the parent in brackets. For
                            ' example, Cash under Cash-in-hand shows Cash (Cash-in-hand), while
                            ' Cash with a blank parent shows Cash.
                            With CType(lst_Ledger1.Items.Add(IIf(Trim(dr("Ledger Name").ToString) = Trim(dr("Parent_Group").ToString) Or Trim(dr("Parent_Group").ToString) = "", Trim(dr("Ledger Name").ToString), Trim(dr("Ledger Name").ToString) & " (" & Trim(dr("Parent_Group").ToString) & ")")), ListViewItem)
                                ' Branches 0 and 1 keep Parent_Group untrimmed in the Tag, and
                                ' later branches trim it.
                                .Tag = dr("Parent_Group").ToString
                                .SubItems.Add("")
                                .SubItems.Add("")
                                ' Branch 0 puts the raw, untrimmed Ledger Name in hidden column 3.
                                .SubItems.Add(dr("Ledger Name").ToString)
                                ' The column 3 Tag holds the display text in every branch,
                                ' whatever the column's own text.
                                .SubItems(3).Tag = IIf(Trim(dr("Ledger Name").ToString) = Trim(dr("Parent_Group").ToString) Or Trim(dr("Parent_Group").ToString) = "", Trim(dr("Ledger Name").ToString), Trim(dr("Ledger Name").ToString) & " (" & Trim(dr("Parent_Group").ToString) & ")")
                            End With
                        End If


                    Next
                Catch ex As Exception
                    ' Shows the full exception text, and items added before the failure stay in
                    ' the list.
                    Dim result As DialogResult = MessageBox.Show(ex.ToString, "UPONITS", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End Try
            Case 1
                _voucherBll = New Vouchers_BLL
                _accountList = New ArrayList
                Dim LED() As DataRow
                Try

                    LED = _auxDataSet.Tables(Table_Names).Select("", "Ledger Name desc")

                    For Each dr As DataRow In LED

                        If _auxDataSet.Tables(Table_Names).Select("Parent_Group = '" & Replace(CStr(dr("Ledger Name")), "'", "''") & "'").Length = 0 Then
                            With CType(lst_Ledger1.Items.Add(IIf(Trim(dr("Ledger Name").ToString) = Trim(dr("Parent_Group").ToString) Or Trim(dr("Parent_Group").ToString) = "", Trim(dr("Ledger Name").ToString), Trim(dr("Ledger Name").ToString) & " (" & Trim(dr("Parent_Group").ToString) & ")")), ListViewItem)
                                .Tag = dr("Parent_Group").ToString
                                .SubItems.Add("")
                                .SubItems.Add("")
                                ' Branch 1 stores the untrimmed Parent_Group in column 3 instead
                                ' of the ledger name.
                                .SubItems.Add(dr("Parent_Group").ToString)
                                .SubItems(3).Tag = IIf(Trim(dr("Ledger Name").ToString) = Trim(dr("Parent_Group").ToString) Or Trim(dr("Parent_Group").ToString) = "", Trim(dr("Ledger Name").ToString), Trim(dr("Ledger Name").ToString) & " (" & Trim(dr("Parent_Group").ToString) & ")")

                            End With
                        End If


                    Next
                Catch ex As Exception
                    Dim result As DialogResult = MessageBox.Show(ex.ToString, "UPONITS", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End Try
            ' Cases 2, 3 and Case Else build items the same way, with the trimmed Parent_Group in
            ' the Tag and the display text as both the text and the Tag of column 3.
            Case 2
                _voucherBll = New Vouchers_BLL
                _accountList = New ArrayList
                Dim LED() As DataRow
                Dim it As ListViewItem
                Try

                    LED = _auxDataSet.Tables(Table_Names).Select("", "Ledger Name desc")

                    For Each dr As DataRow In LED

                        If _auxDataSet.Tables(Table_Names).Select("Parent_Group = '" & Replace(CStr(dr("Ledger Name")), "'", "''") & "'").Length = 0 Then
                            it = lst_Ledger1.Items.Add(IIf(Trim(dr("Ledger Name").ToString) = Trim(dr("Parent_Group").ToString) Or Trim(dr("Parent_Group").ToString) = "", Trim(dr("Ledger Name").ToString), Trim(dr("Ledger Name").ToString) & " (" & Trim(dr("Parent_Group").ToString) & ")"))
                            With it
                                .Tag = Trim(dr("Parent_Group").ToString)
                                .SubItems.Add("")
                                .SubItems.Add("")
                                .SubItems.Add(IIf(Trim(dr("Ledger Name").ToString) = Trim(dr("Parent_Group").ToString) Or Trim(dr("Parent_Group").ToString) = "", Trim(dr("Ledger Name").ToString), Trim(dr("Ledger Name").ToString) & " (" & Trim(dr("Parent_Group").ToString) & ")"))
                                .SubItems(3).Tag = IIf(Trim(dr("Ledger Name").ToString) = Trim(dr("Parent_Group").ToString) Or Trim(dr("Parent_Group").ToString) = "", Trim(dr("Ledger Name").ToString), Trim(dr("Ledger Name").ToString) & " (" & Trim(dr("Parent_Group").ToString) & ")")

                            End With
                        End If


                    Next
                Catch ex As Exception
                    Dim result As DialogResult = MessageBox.Show(ex.ToString, "UPONITS", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End Try
            Case 3
                _voucherBll = New Vouchers_BLL
                _accountList = New ArrayList
                Dim LED() As DataRow
                Dim it As ListViewItem
                Try

                    LED = _auxDataSet.Tables(Table_Names).Select("", "Ledger Name desc")

                    For Each dr As DataRow In LED

                        If _auxDataSet.Tables(Table_Names).Select("Parent_Group = '" & Replace(CStr(dr("Ledger Name")), "'", "''") & "'").Length = 0 Then
                            it = lst_Ledger1.Items.Add(IIf(Trim(dr("Ledger Name").ToString) = Trim(dr("Parent_Group").ToString) Or Trim(dr("Parent_Group").ToString) = "", Trim(dr("Ledger Name").ToString), Trim(dr("Ledger Name").ToString) & " (" & Trim(dr("Parent_Group").ToString) & ")"))
                            With it
                                .Tag = Trim(dr("Parent_Group").ToString)
                                .SubItems.Add("")
                                .SubItems.Add("")
                                .SubItems.Add(IIf(Trim(dr("Ledger Name").ToString) = Trim(dr("Parent_Group").ToString) Or Trim(dr("Parent_Group").ToString) = "", Trim(dr("Ledger Name").ToString), Trim(dr("Ledger Name").ToString) & " (" & Trim(dr("Parent_Group").ToString) & ")"))
                                .SubItems(3).Tag = IIf(Trim(dr("Ledger Name").ToString) = Trim(dr("Parent_Group").ToString) Or Trim(dr("Parent_Group").ToString) = "", Trim(dr("Ledger Name").ToString), Trim(dr("Ledger Name").ToString) & " (" & Trim(dr("Parent_Group").ToString) & ")")

                            End With
                        End If


                    Next
                Catch ex As Exception
                    Dim result As DialogResult = MessageBox.Show(ex.ToString, "UPONITS", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End Try

            ' Any value outside 0 to 3, negatives included, lands here.
            Case Else
                _voucherBll = New Vouchers_BLL
                _accountList = New ArrayList
                Try

                    Dim itm As ListViewItem
                    Dim LED() As DataRow = _auxDataSet.Tables(Table_Names).Select("", "Ledger Name desc")

                    For Each dr As DataRow In LED

                        If _auxDataSet.Tables(Table_Names).Select("Parent_Group = '" & Replace(CStr(dr("Ledger Name")), "'", "''") & "'").Length = 0 Then
                            itm = lst_Ledger1.Items.Add(IIf(Trim(dr("Ledger Name").ToString) = Trim(dr("Parent_Group").ToString) Or Trim(dr("Parent_Group").ToString) = "", Trim(dr("Ledger Name").ToString), Trim(dr("Ledger Name").ToString) & " (" & Trim(dr("Parent_Group").ToString) & ")"))
                            With itm
                                .Tag = Trim(dr("Parent_Group").ToString)
                                .SubItems.Add("")
                                .SubItems.Add("")
                                .SubItems.Add(IIf(Trim(dr("Ledger Name").ToString) = Trim(dr("Parent_Group").ToString) Or Trim(dr("Parent_Group").ToString) = "", Trim(dr("Ledger Name").ToString), Trim(dr("Ledger Name").ToString) & " (" & Trim(dr("Parent_Group").ToString) & ")"))
                                .SubItems(3).Tag = IIf(Trim(dr("Ledger Name").ToString) = Trim(dr("Parent_Group").ToString) Or Trim(dr("Parent_Group").ToString) = "", Trim(dr("Ledger Name").ToString), Trim(dr("Ledger Name").ToString) & " (" & Trim(dr("Parent_Group").ToString) & ")")

                            End With
                        End If


                    Next
                Catch ex As Exception
                    Dim result As DialogResult = MessageBox.Show(ex.ToString, "UPONITS", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End Try

        End Select

    End Sub
    ''' <summary>
    ''' Loads the first line of brasatia.txt in the startup folder into _currentText.
    ''' </summary>
    Private Sub LoadText()

        Dim objStreamReader As StreamReader
        Try
            ' OpenText throws if the file is missing or unreadable, and the empty Catch then
            ' leaves _currentText unchanged.
            objStreamReader = IO.File.OpenText(IO.Path.Combine(Application.StartupPath, "brasatia.txt"))

            _currentText = objStreamReader.ReadLine
            ' ReadLine returns Nothing for an empty file; mapping that to an empty string means
            ' _currentText is never Nothing after a successful read.
            If _currentText Is Nothing Then
                _currentText = ""
            End If
            ' Closing releases the file handle, so a later SaveText can recreate the file.
            objStreamReader.Close()
            objStreamReader.Dispose()
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Replaces brasatia.txt with _currentText followed by a line break. LoadText reads back only the
    ''' first line, so text that contains line breaks does not round-trip.
    ''' </summary>
    Private Sub SaveText()
        ' Any error, such as a folder that cannot be written, is swallowed, so the caller gets no
        ' sign that the save failed.
        Try
            ' CreateText creates the file or truncates an existing one, so the old content is gone
            ' even if the write below fails.
            Dim objStreamWriter As StreamWriter = System.IO.File.CreateText(IO.Path.Combine(Application.StartupPath, "brasatia.txt"))

            ' A Nothing _currentText writes only the line break, and LoadText later reads that
            ' back as an empty string.
            objStreamWriter.WriteLine(_currentText)
            objStreamWriter.Flush()
            objStreamWriter.Close()
        Catch ex As Exception
        End Try

    End Sub
End Class
