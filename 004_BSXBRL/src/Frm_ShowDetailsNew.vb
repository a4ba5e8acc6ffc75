' Shows, in dgv_Detail, the detail rows behind one tree node and writes any edits back to a
' calling form. SendOption must run before the form is shown: it stores the dataset, the node and
' the open type, picks the calling form (Tfrm), and fills the grid. Grid column 1 holds values for
' the DefaultDateFormat context, column 2 for DefaultNumberFormat, and column 12 for
' DefaultCurrencyFormat. Save_EditData rebuilds Tfrm.DetailTable and the comma-joined detail
' strings from the grid. Which button closed the form is reported through the AddFnBt and
' DetailView flags that Connect resets on load.
Imports App

Public Class Frm_ShowDetailsNew
    ''' <summary>
    ''' Dataset whose "z_List_New" table is read by every grid query.
    ''' </summary>
    Dim wholeDetailDT As DataSet
    ''' <summary>
    ''' Node whose Tag(0) is the z_Row_Index used in every filter and copied into every saved row.
    ''' </summary>
    Dim MyNode As AdvancedDataGridView.TreeGridNode
    ''' <summary>
    ''' Holds 456 until SendOption overwrites it, so Connect does nothing if the form is loaded
    ''' before SendOption runs.
    ''' </summary>
    Dim OpenType As Integer = 456
    ''' <summary>
    ''' Declared As Object, so every member used on it (DetailTable, TagInfo, CurrDetail and so on)
    ''' is late-bound and resolved at run time.
    ''' </summary>
    Dim Tfrm As Object

    Sub New()

        ' This call is required by the designer.
        InitializeComponent()

    End Sub

    ''' <summary>
    ''' The optional argument shadows the field, so Me.OpenType is needed to store it. Only 1 and 0
    ''' choose a calling form; any other value leaves Tfrm as it was.
    ''' </summary>
    Public Sub SendOption(ByVal ds As DataSet, ByVal nd As AdvancedDataGridView.TreeGridNode, Optional ByVal OpenType As Integer = 0)
        Me.OpenType = OpenType
        Me.wholeDetailDT = ds
        Me.MyNode = nd
        ' Column 3 (UOM) is shown whenever ColumnCount is anything other than 1.
        If AppSettings.ColumnCount <> 1 Then
            dgv_Detail.Columns(3).Visible = True
        End If
        If Me.OpenType = 1 Then
            Tfrm = FormRegistry.ExcelForm
        ElseIf Me.OpenType = 0 Then
            Tfrm = FormRegistry.CustomTaggingForm
        End If
        ' This parameterless overload is the grid loader, not the button handler further down.
        btn_SaveFootnote_Click()
    End Sub

#Region "Global Function"
    ''' <summary>
    ''' When ItemCount is 1 or 2, the text is converted directly. With a "(" present, every sign
    ''' branch returns the number parsed from the text before the first "(", because adding or
    ''' subtracting 0 changes nothing.
    ''' </summary>
    Private Function ConvToNumeric(ByVal val As String) As Double
        Dim dbl As Double

        If AppSettings.ItemCount = 1 Or AppSettings.ItemCount = 2 Then
            If val.Contains("(") Then
                If CDbl(val) >= 0 Then
                    If CDbl(val.Substring(val.IndexOf("("))) >= 0 Then
                        dbl = CDbl(val.Substring(0, val.IndexOf("("))) + 0
                    Else
                        dbl = CDbl(val.Substring(0, val.IndexOf("(")))
                    End If
                Else
                    If CDbl(val.Substring(val.IndexOf("("))) >= 0 Then
                        dbl = CDbl(val.Substring(0, val.IndexOf("("))) - 0
                    Else
                        dbl = CDbl(val.Substring(0, val.IndexOf("(")))
                    End If
                End If
            Else
                dbl = CDbl(val)
            End If
        Else
            ' For other ItemCount values, the number is scaled up, turned back into text, and
            ' divided again at return. For example, "2.5" becomes "2500000" and then 2.5.
            val = CStr(CDbl(val) * 1000000)
            If val.Contains("(") Then
                If CDbl(val) >= 0 Then
                    If CDbl(val.Substring(val.IndexOf("("))) >= 0 Then
                        dbl = (CDbl(val.Substring(0, val.IndexOf("("))) + 0) / 1000000
                    Else
                        dbl = CDbl(val.Substring(0, val.IndexOf("("))) / 1000000
                    End If
                Else
                    If CDbl(val.Substring(val.IndexOf("("))) >= 0 Then
                        dbl = (CDbl(val.Substring(0, val.IndexOf("("))) - 0) / 1000000
                    Else
                        dbl = CDbl(val.Substring(0, val.IndexOf("("))) / 1000000
                    End If
                End If
            Else
                dbl = CDbl(val) / 1000000
            End If
        End If

        Return dbl
    End Function

    ''' <summary>
    ''' Walks up from nde until it reaches the node whose parent shows the same first cell as the
    ''' first root of TagTrialForm's taxonomy grid. It returns that node's Tag_Label cell as text.
    ''' </summary>
    Private Function Get_Node_Info(ByVal nde As AdvancedDataGridView.TreeGridNode) As String
        Dim Pnt As AdvancedDataGridView.TreeGridNode = nde
        Dim Count As Integer = 0

        With FormRegistry.TagTrialForm
            Count = .tgv_Taxonomy.Columns("Tag_Label").Index

            ' The loop ends only through a Return. Running past the top of the tree raises an
            ' exception, which returns "".
            Do
                Try
                    If Pnt.Parent.Cells(0).Value = .tgv_Taxonomy.Nodes.Item(0).Cells(0).Value Then
                        Return CStr(Pnt.Cells(Count).Value)
                    Else
                        Pnt = Pnt.Parent
                    End If
                Catch ex As Exception
                    Return ""
                End Try
            Loop
        End With

    End Function

    ''' <summary>
    ''' Clears and refills dgv_Detail. Rows are written by position incr, which matches the index
    ''' Rows.Add gives back because the grid starts empty.
    ''' </summary>
    Private Sub btn_SaveFootnote_Click()
        Try
            dgv_Detail.Rows.Clear()

            Dim incr As Integer = 0

            ' Type 1 also filters on z_Parent, using the open tag from the calling form's TagInfo.
            ' Other types filter by row index and context only.
            If OpenType = 1 Then
                Dim wholedetails As DataTable = wholeDetailDT.Tables("z_List_New")
                ' Each DefaultDateFormat row adds one grid row, with the same value in columns 1
                ' and 2 until a matching DefaultNumberFormat row overwrites column 2.
                Dim closingBalance() As DataRow = wholedetails.Select("z_Row_Index = " & SessionState.ToStr(MyNode.Tag(0)) & " AND z_Parent = " & CStr(Tfrm.TagInfo.GetOpenTag(Tfrm.TagInfo.TagTable)) & " AND z_Context = " & AppSettings.DefaultDateFormat)

                For Each dr As DataRow In closingBalance
                    Dim rowCount As Integer = dgv_Detail.Rows.Add()
                    dgv_Detail.Rows(incr).Cells(0).Value = StringConverter2.AsString(SessionState.Clean(dr.Item("Tag_Code")))
                    dgv_Detail.Rows(incr).Cells(1).Value = CDbl(SessionState.Clean(dr.Item("Value")))
                    dgv_Detail.Rows(incr).Cells(2).Value = CDbl(SessionState.Clean(dr.Item("Value")))
                    dgv_Detail.Rows(incr).Cells(3).Value = SessionState.Clean(dr.Item("UOM"))
                    dgv_Detail.Rows(incr).Cells(4).Value = StringConverter2.AsString(SessionState.Clean(dr.Item("Tag_Code")))
                    dgv_Detail.Rows(incr).Cells(5).Value = SessionState.Clean(dr.Item("z_Hierarchy"))
                    incr += 1
                Next

                ' Keys are "code~rowIndex", so each grid row is claimed at most once. Duplicate
                ' tag codes pair up in order. For example, with grid rows A, A, B and incoming A,
                ' A, A, rows 0 and 1 are updated and the third A is appended as row 3.
                Dim hash_Footnote As Hashtable = New Hashtable
                Dim detailDT As DataTable = wholeDetailDT.Tables("z_List_New")
                Dim openingBalance() As DataRow = detailDT.Select("z_Row_Index = " & SessionState.ToStr(MyNode.Tag(0)) & " AND z_Parent = " & CStr(Tfrm.TagInfo.GetOpenTag(Tfrm.TagInfo.TagTable)) & " AND z_Context = " & AppSettings.DefaultNumberFormat)

                For Each dr As DataRow In openingBalance
                    For Each dgvr As DataGridViewRow In dgv_Detail.Rows
                        If dgvr.Cells(4).Value = StringConverter2.AsString(SessionState.Clean(dr.Item("Tag_Code"))) Then
                            If hash_Footnote.Item(SessionState.Clean(dr.Item("Tag_Code")) & "~" & dgvr.Index) Is Nothing Then
                                hash_Footnote.Add(SessionState.Clean(dr.Item("Tag_Code")) & "~" & dgvr.Index, "")
                                dgvr.Cells(2).Value = CDbl(SessionState.Clean(dr.Item("Value")))
                                dgvr.Cells(3).Value = SessionState.Clean(dr.Item("UOM"))
                                ' The jump skips the append below once a match has been written.
                                GoTo Jump
                            End If
                        End If
                    Next
                    ' A DefaultNumberFormat row with no free match gets its own row, with column 1
                    ' left empty.
                    Dim rowCount As Integer = dgv_Detail.Rows.Add()
                    dgv_Detail.Rows(incr).Cells(0).Value = StringConverter2.AsString(SessionState.Clean(dr.Item("Tag_Code")))
                    dgv_Detail.Rows(incr).Cells(2).Value = CDbl(SessionState.Clean(dr.Item("Value")))
                    dgv_Detail.Rows(incr).Cells(4).Value = StringConverter2.AsString(SessionState.Clean(dr.Item("Tag_Code")))
                    dgv_Detail.Rows(incr).Cells(5).Value = SessionState.Clean(dr.Item("z_Hierarchy"))
                    incr += 1
Jump:
                Next

            Else
                Dim wholedetails As DataTable = wholeDetailDT.Tables("z_List_New")
                Dim closingBalance() As DataRow = wholedetails.Select("z_Row_Index = " & SessionState.ToStr(MyNode.Tag(0)) & " AND z_Context = " & AppSettings.DefaultDateFormat, "z_Row_Index")
                Dim detailDT As DataTable = wholeDetailDT.Tables("z_List_New")
                Dim openingBalance() As DataRow = detailDT.Select("z_Row_Index = " & SessionState.ToStr(MyNode.Tag(0)) & " AND z_Context = " & AppSettings.DefaultNumberFormat, "z_Row_Index")

                ' When there are more DefaultNumberFormat rows, the grid is built from them and
                ' DefaultDateFormat values overwrite column 1 by position. With 3 against 2, rows
                ' 0 and 1 get both values, and row 2 keeps its DefaultNumberFormat value in both
                ' columns.
                If openingBalance.Length > closingBalance.Length Then
                    For Each dr As DataRow In openingBalance
                        Dim rowCount As Integer = dgv_Detail.Rows.Add()
                        dgv_Detail.Rows(incr).Cells(0).Value = StringConverter2.AsString(SessionState.Clean(dr.Item("Tag_Code")))
                        dgv_Detail.Rows(incr).Cells(1).Value = CDbl(SessionState.Clean(dr.Item("Value")))
                        dgv_Detail.Rows(incr).Cells(2).Value = CDbl(SessionState.Clean(dr.Item("Value")))
                        dgv_Detail.Rows(incr).Cells(3).Value = SessionState.Clean(dr.Item("UOM"))
                        dgv_Detail.Rows(incr).Cells(4).Value = StringConverter2.AsString(SessionState.Clean(dr.Item("Tag_Code")))
                        dgv_Detail.Rows(incr).Cells(5).Value = SessionState.Clean(dr.Item("z_Hierarchy"))
                        incr += 1
                    Next

                    Dim closingIndex As Integer = 0
                    For Each dr As DataRow In closingBalance
                        If incr > closingIndex Then
                            dgv_Detail.Rows(closingIndex).Cells(1).Value = CDbl(SessionState.Clean(dr.Item("Value")))
                            dgv_Detail.Rows(closingIndex).Cells(3).Value = SessionState.Clean(dr.Item("UOM"))
                            closingIndex += 1
                        End If
                    Next
                    ' Returning here skips the column-12 merge below.
                    Exit Sub
                End If

                ' These repeat the two queries above with identical filters. DefaultDateFormat
                ' rows build the grid and DefaultNumberFormat rows fill column 2.
                Dim currentTable As DataTable = wholeDetailDT.Tables("z_List_New")
                Dim drsC() As DataRow = currentTable.Select("z_Row_Index = " & SessionState.ToStr(MyNode.Tag(0)) & " AND z_Context = " & AppSettings.DefaultDateFormat, "z_Row_Index")
                Dim previousTable As DataTable = wholeDetailDT.Tables("z_List_New")
                Dim drsP() As DataRow = previousTable.Select("z_Row_Index = " & SessionState.ToStr(MyNode.Tag(0)) & " AND z_Context = " & AppSettings.DefaultNumberFormat, "z_Row_Index")

                For Each dr As DataRow In drsC
                    Dim rowCount As Integer = dgv_Detail.Rows.Add()
                    dgv_Detail.Rows(incr).Cells(0).Value = StringConverter2.AsString(SessionState.Clean(dr.Item("Tag_Code")))
                    dgv_Detail.Rows(incr).Cells(1).Value = CDbl(SessionState.Clean(dr.Item("Value")))
                    dgv_Detail.Rows(incr).Cells(2).Value = CDbl(SessionState.Clean(dr.Item("Value")))
                    dgv_Detail.Rows(incr).Cells(3).Value = SessionState.Clean(dr.Item("UOM"))
                    dgv_Detail.Rows(incr).Cells(4).Value = StringConverter2.AsString(SessionState.Clean(dr.Item("Tag_Code")))
                    dgv_Detail.Rows(incr).Cells(5).Value = SessionState.Clean(dr.Item("z_Hierarchy"))
                    incr += 1
                Next

                Dim hashresult As Hashtable = New Hashtable
                Dim previousIndex As Integer = 0

                ' Pairing is by position within the z_Row_Index sort order, not by tag code. Here
                ' there are no more DefaultNumberFormat rows than grid rows, so the guard always
                ' holds.
                For Each dr As DataRow In drsP
                    If incr > previousIndex Then
                        dgv_Detail.Rows(previousIndex).Cells(2).Value = CDbl(SessionState.Clean(dr.Item("Value")))
                        dgv_Detail.Rows(previousIndex).Cells(3).Value = SessionState.Clean(dr.Item("UOM"))
                        previousIndex += 1
                    End If
                Next

                ' DefaultCurrencyFormat rows are merged by tag code in column 0, using the same
                ' claim-once key scheme as the type-1 branch.
                If dgv_Detail.Columns(12).Visible Then
                    hashresult = New Hashtable
                    Dim detailDT1 As DataTable = wholeDetailDT.Tables("z_List_New")
                    Dim prndrsQ1() As DataRow = detailDT1.Select("z_Row_Index = " & SessionState.ToStr(MyNode.Tag(0)) & " AND z_Context = " & AppSettings.DefaultCurrencyFormat)
                    For Each prndr1 As DataRow In prndrsQ1
                        For Each dr As DataGridViewRow In dgv_Detail.Rows
                            If dr.Cells(0).Value = StringConverter2.AsString(SessionState.Clean(prndr1.Item("Tag_Code"))) Then
                                If hashresult.Item(SessionState.Clean(prndr1.Item("Tag_Code")) & "~" & dr.Index) Is Nothing Then
                                    hashresult.Add(SessionState.Clean(prndr1.Item("Tag_Code")) & "~" & dr.Index, "")
                                    ' A matched row has both columns 1 and 2 replaced by this
                                    ' value.
                                    dr.Cells(1).Value = CDbl(SessionState.Clean(prndr1.Item("Value")))
                                    dr.Cells(2).Value = CDbl(SessionState.Clean(prndr1.Item("Value")))
                                    dr.Cells(3).Value = SessionState.Clean(prndr1.Item("UOM"))
                                    GoTo Jump1
                                End If
                            End If
                        Next
                        Dim rowCount As Integer = dgv_Detail.Rows.Add()
                        dgv_Detail.Rows(incr).Cells(0).Value = StringConverter2.AsString(SessionState.Clean(prndr1.Item("Tag_Code")))
                        dgv_Detail.Rows(incr).Cells(2).Value = CDbl(SessionState.Clean(prndr1.Item("Value")))
                        dgv_Detail.Rows(incr).Cells(4).Value = StringConverter2.AsString(SessionState.Clean(prndr1.Item("Tag_Code")))
                        dgv_Detail.Rows(incr).Cells(5).Value = SessionState.Clean(prndr1.Item("z_Hierarchy"))
                        incr += 1
Jump1:
                    Next
                End If
            End If

        Catch ex As Exception
            ' Rows written before the error stay in the grid.
            Dim result As MsgBoxResult = MsgBox("Error While Opening Details Table. Error is" & vbNewLine & ex.Message, MsgBoxStyle.OkOnly)
            Exit Sub
        End Try
    End Sub

    ''' <summary>
    ''' Disposes the form as it closes, so a closed instance cannot be shown again.
    ''' </summary>
    Private Sub CloseMe(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles MyBase.FormClosing
        Me.Dispose(True)
    End Sub

    Private Sub CloseMe(ByVal sender As Object, ByVal e As KeyEventArgs) Handles MyBase.KeyDown
        If e.KeyCode = Keys.Escape Then
            Me.Close()
        End If
    End Sub

#End Region
#Region "DataTable Function"
    ''' <summary>
    ''' Rebuilds Tfrm.DetailTable from scratch. Each grid row yields a DefaultDateFormat row (column
    ''' 1) and a DefaultNumberFormat row (column 2), plus a DefaultCurrencyFormat row (column 12)
    ''' when that column is visible.
    ''' </summary>
    Private Sub Save_EditData()
        Dim row_Count As Integer
        Dim CntxtVal As String
        Dim CntxtValPrv As String
        Dim CntxtValSticky As String
        Try
            Tfrm.DetailTable.Rows.Clear()
            row_Count = 0
            CntxtVal = ""
            CntxtValPrv = ""
            CntxtValSticky = ""

            For Each dr As DataGridViewRow In dgv_Detail.Rows
                row_Count = row_Count + 1
                ' The last grid row is never saved.
                If row_Count <> dgv_Detail.Rows.Count Then
                    ' A comma goes before every entry except row 0's. For example, rows A (10, 8)
                    ' and B (5, 4) give CurrDetail "A:10,B:5" and PrevDetail "A:8,B:4".
                    If dr.Index > 0 Then
                        CntxtVal = CntxtVal & ","
                        CntxtValPrv = CntxtValPrv & ","
                        CntxtValSticky = CntxtValSticky & ","
                    End If
                    CntxtVal = CntxtVal & TextConverter.Normalize(SessionState.Clean(dr.Cells(0).Value)) & ":" & CDbl(TextConverter.Normalize(SessionState.Clean(dr.Cells(1).Value)))
                    CntxtValPrv = CntxtValPrv & TextConverter.Normalize(SessionState.Clean(dr.Cells(0).Value)) & ":" & CDbl(TextConverter.Normalize(SessionState.Clean(dr.Cells(2).Value)))
                    CntxtValSticky = CntxtValSticky & TextConverter.Normalize(SessionState.Clean(dr.Cells(0).Value)) & ":" & CDbl(TextConverter.Normalize(SessionState.Clean(dr.Cells(12).Value)))

                    Dim currRow As DataRow = Tfrm.DetailTable.NewRow
                    Dim prevRow As DataRow = Tfrm.DetailTable.NewRow
                    Dim stickyRow As DataRow = Tfrm.DetailTable.NewRow

                    currRow.Item("Tag_Code") = SessionState.Clean(dr.Cells(0).Value)
                    currRow.Item("z_Row_Index") = MyNode.Tag(0)
                    ' The UOM is kept only while the tag code in column 0 still equals the copy in
                    ' column 4. If the code was edited, the UOM is blanked.
                    currRow.Item("UOM") = IIf(SessionState.Clean(dr.Cells(0).Value) <> SessionState.Clean(dr.Cells(4).Value), "", SessionState.Clean(dr.Cells(3).Value))
                    currRow.Item("Value") = CDbl(SessionState.Clean(dr.Cells(1).Value))
                    currRow.Item("z_Context") = AppSettings.DefaultDateFormat
                    currRow.Item("z_Hierarchy") = SessionState.Clean(dr.Cells(5).Value)
                    Tfrm.DetailTable.Rows.Add(currRow)

                    prevRow.Item("Tag_Code") = SessionState.Clean(dr.Cells(0).Value)
                    prevRow.Item("z_Row_Index") = MyNode.Tag(0)
                    prevRow.Item("UOM") = IIf(SessionState.Clean(dr.Cells(0).Value) <> SessionState.Clean(dr.Cells(4).Value), "", SessionState.Clean(dr.Cells(3).Value))
                    prevRow.Item("Value") = CDbl(SessionState.Clean(dr.Cells(2).Value))
                    prevRow.Item("z_Context") = AppSettings.DefaultNumberFormat
                    prevRow.Item("z_Hierarchy") = SessionState.Clean(dr.Cells(5).Value)
                    Tfrm.DetailTable.Rows.Add(prevRow)

                    If dgv_Detail.Columns(12).Visible Then
                        stickyRow.Item("Tag_Code") = SessionState.Clean(dr.Cells(0).Value)
                        stickyRow.Item("z_Row_Index") = MyNode.Tag(0)
                        stickyRow.Item("UOM") = IIf(SessionState.Clean(dr.Cells(0).Value) <> SessionState.Clean(dr.Cells(4).Value), "", SessionState.Clean(dr.Cells(3).Value))
                        stickyRow.Item("Value") = CDbl(SessionState.Clean(dr.Cells(12).Value))
                        stickyRow.Item("z_Context") = AppSettings.DefaultCurrencyFormat
                        stickyRow.Item("z_Hierarchy") = SessionState.Clean(dr.Cells(5).Value)
                        Tfrm.DetailTable.Rows.Add(stickyRow)
                    End If
                End If
            Next

            ' StickyDetail is assigned only when column 12 is visible, so otherwise the calling
            ' form's earlier value stays.
            Tfrm.CurrDetail = CntxtVal
            Tfrm.PrevDetail = CntxtValPrv
            If dgv_Detail.Columns(12).Visible Then
                Tfrm.StickyDetail = CntxtValSticky
            End If
        Catch ex As Exception
            ' On failure, DetailTable keeps whatever rows were added before the error, and the
            ' detail strings are not assigned.
            Debug.Print(ex.Message)
        End Try
    End Sub
#End Region
#Region "Form Event"
    Private Sub btn_Close_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_Close.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' AddFnBt is set before saving, so the calling form can tell this button from btn_Save, which
    ''' sets DetailView instead.
    ''' </summary>
    Private Sub btn_SaveFootnote_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_SaveFootnote.Click
        Tfrm.AddFnBt = True
        Save_EditData()
        Me.Close()
    End Sub

    Private Sub btn_Save_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_Save.Click
        Tfrm.DetailView = True
        Save_EditData()
        Me.Close()
    End Sub

    ''' <summary>
    ''' For types 1 and 2, the flags and detail strings are reset on load. Closing without a save
    ''' button therefore leaves both flags False and the strings empty.
    ''' </summary>
    Private Sub Connect(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load

        If OpenType = 1 Or OpenType = 2 Then
            Tfrm.DetailView = False
            Tfrm.AddFnBt = False
            Tfrm.CurrDetail = ""
            Tfrm.PrevDetail = ""
            btn_Save.Visible = True
            btn_SaveFootnote.Visible = True
        End If
    End Sub
#End Region

End Class
