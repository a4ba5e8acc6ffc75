' Partial form code that fills and rebuilds a taxonomy tree grid from in-memory model tables, and
' loads report and layout settings. RebuildTaxonomyTree clears the grid and adds one root per
' level-1 row of Table10, recording a row in dt_taxonomy and tagging each node with its element
' number. FillNodeCells and FillRootNodeCells then write opening and closing values into grid
' cells 12 and 13 from Table7, Table19 or Table14. Those steps share ModelDataSet, the node Tag
' lists and the row counter. Keyboard handling toggles the precision box and saves the current
' node, again keyed by Tag(0).
Imports System.ComponentModel

Partial Public Class frm_GenerateXml2015
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns True when at least one Table10 row has a BDS.RT_L value greater than NdLvl, meaning
    ''' a deeper level exists; for example, NdLvl 3 and any row at 4 gives True, while an empty
    ''' table gives False.
    ''' </summary>
    Private Function CheckforFinalParentNode(ByVal NdLvl As Integer) As Boolean
        If ModelDataSet.Tables(DStableNames.Table10).Select(BDS.RT_L & " > " & NdLvl.ToString).Length > 0 Then
            Return True
        End If
        Return False
    End Function

    ''' <summary>
    ''' Works on the text form of the value and keeps only the part before the decimal point in each
    ''' branch below; other units are scaled by 100000 first and divided back afterwards.
    ''' </summary>
    Private Function ParseRoundedValue(ByVal _RValue As String) As Double
        If LvlOfRounding = RoundingLevel.Rupees Or LvlOfRounding = RoundingLevel.Rupees Then
            If _RValue.Contains(".") = True Then
                If CDbl(_RValue) >= 5 Then
                    ' The substring starts at the dot, so "12.7" yields ".7", which converts to
                    ' 0.7; that is compared with 5, and the result for "12.7" is 12.
                    If CDbl(_RValue.Substring(_RValue.IndexOf("."))) >= 5 Then
                        ParseRoundedValue = CDbl(_RValue.Substring(0, _RValue.IndexOf("."))) + 5
                    Else
                        ParseRoundedValue = CDbl(_RValue.Substring(0, _RValue.IndexOf(".")))
                    End If
                Else
                    If CDbl(_RValue.Substring(_RValue.IndexOf("."))) >= 5 Then
                        ParseRoundedValue = CDbl(_RValue.Substring(0, _RValue.IndexOf("."))) - 5
                    Else
                        ParseRoundedValue = CDbl(_RValue.Substring(0, _RValue.IndexOf(".")))
                    End If
                End If
            Else
                ParseRoundedValue = CDbl(_RValue)
            End If

        Else
            ' Scaling moves five decimal places ahead of the cut, so "12.345678" becomes
            ' "1234567.8", is cut to 1234567 and returns 12.34567.
            _RValue = CStr(CDbl(_RValue) * 100000)
            If _RValue.Contains(".") = True Then
                If CDbl(_RValue) >= 5 Then
                    If CDbl(_RValue.Substring(_RValue.IndexOf("."))) >= 5 Then
                        ParseRoundedValue = (CDbl(_RValue.Substring(0, _RValue.IndexOf("."))) + 5) / 100000
                    Else
                        ParseRoundedValue = CDbl(_RValue.Substring(0, _RValue.IndexOf("."))) / 100000
                    End If
                Else
                    If CDbl(_RValue.Substring(_RValue.IndexOf("."))) >= 5 Then
                        ParseRoundedValue = (CDbl(_RValue.Substring(0, _RValue.IndexOf("."))) - 5) / 100000
                    Else
                        ParseRoundedValue = CDbl(_RValue.Substring(0, _RValue.IndexOf("."))) / 100000
                    End If
                End If
            Else
                ParseRoundedValue = CDbl(_RValue) / 100000
            End If
        End If
    End Function

    ''' <summary>
    ''' Writes the opening value (cell 12) and the closing value (cell 13) for one grid node; the
    ''' ElementNo check is case-insensitive because of UCase.
    ''' </summary>
    Private Sub FillNodeCells(ByVal Node1 As AdvancedDataGridView.TreeGridNode, ByVal ElementNo As String)
        Try
            If UCase(ElementNo).Contains("R") Then
                ' Only leaf nodes are filled on this branch; an "R" node that has children keeps
                ' whatever its cells already hold.
                If Node1.HasChildren = False Then
                    Dim Strr As String = BuildNodePath(Node1)
                    ' The node path is split on "|" and each non-empty segment is quoted and
                    ' comma-terminated, so "A|B" becomes "'A','B',", and this text starts the row
                    ' filter.
                    Dim Concpt_Rules() As String = Strr.Split("|"c)
                    Dim items As String = ""

                    'TAKE OPENING AND CLOSING VALUE OF CHILD NODES
                    For Each item As String In Concpt_Rules

                        If item <> "" Then
                            items = items & "'" & CStr(item) & "',"
                        End If

                    Next

                    ' Cells are cleared first so the sums below start from Val("") = 0, and a
                    ' lookup that throws still leaves the cells blank.
                    Node1.Cells(12).Value = ""
                    Node1.Cells(13).Value = ""


                    Dim ChildOpening() As DataRow = ModelDataSet.Tables(DStableNames.Table7).Select(items & ") and " & DB_Table7.ColumnName.PeriodType & " ='" & App.AppSettings.Original)
                    For Each row As DataRow In ChildOpening
                        ' Every matching Table7 row is added in, so two opening rows worth 40 and
                        ' 60 leave 100 in cell 12; Val turns non-numeric text into 0 and never
                        ' throws.
                        Node1.Cells(12).Value = Val(Node1.Cells(12).Value) + Val(row(DB_Table7.ColumnName.Value))

                    Next
                    Dim ChildCosing() As DataRow = ModelDataSet.Tables(DStableNames.Table7).Select(items & ") and " & DB_Table7.ColumnName.PeriodType & " ='" & App.AppSettings.Current)
                    For Each row As DataRow In ChildCosing
                        Node1.Cells(13).Value = Val(Node1.Cells(13).Value) + Val(row(DB_Table7.ColumnName.Value))

                    Next
                End If
            Else
                Dim Strr As String = BuildNodePath(Node1)
                Dim Concpt_Rules() As String = Strr.Split("|"c)
                Dim items As String = ""

                'TAKE OPENING AND CLOSING VALUE OF CHILD NODES
                For Each item As String In Concpt_Rules

                    If item <> "" Then
                        items = items & "'" & CStr(item) & "',"
                    End If

                Next

                Node1.Cells(12).Value = ""
                Node1.Cells(13).Value = ""


                ' For nodes without "R", only the first matching Table19 row is used, read from
                ' the column named by joining ValueTotalOp and Value with "_".
                Dim ChildOpening() As DataRow = ModelDataSet.Tables(DStableNames.Table19).Select(items & ") and " & DB_Table19.PeriodType & " ='" & App.AppSettings.Original)
                If ChildOpening.Length > 0 Then
                    Node1.Cells(12).Value = Trim(CStr(ChildOpening(0)(DB_Table19.ValueTotalOp & "_" & DB_Table19.Value)))
                End If

                Dim ChildCosing() As DataRow = ModelDataSet.Tables(DStableNames.Table19).Select(items & ") and " & DB_Table19.PeriodType & " ='" & App.AppSettings.Current)
                If ChildCosing.Length > 0 Then
                    Node1.Cells(13).Value = Trim(CStr(ChildCosing(0)(DB_Table19.ValueTotalOp & "_" & DB_Table19.Value)))
                End If
            End If
        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Looks up the root's opening total in Table14 using the key "R#" plus the element number
    ''' stored in Tag(0) by RebuildTaxonomyTree; if nothing matches, cell 12 is blanked.
    ''' </summary>
    Private Sub FillRootNodeCells(ByRef Node1 As AdvancedDataGridView.TreeGridNode)
        Try
            Dim ChildOpening() As DataRow = ModelDataSet.Tables(DStableNames.Table14).Select(DB_Table10.ConceptRuleStr & " = 'R#" & CStr(Node1.Tag(0)) & "'")
            If ChildOpening.Length > 0 Then
                Node1.Cells(12).Value = CStr(ChildOpening(0)(DB_Table10.ValueTotalOpening))
            Else
                Node1.Cells(12).Value = ""
            End If
        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Reads the layout offsets from the first row of Table16; an empty table makes Rows(0) throw,
    ''' and Val turns non-numeric cells into 0.
    ''' </summary>
    Private Sub LoadRowColumnSettings()
        Dim SettingRow As DataRow = ModelDataSet.Tables(DStableNames.Table16).Rows(0)
        AfCl = CInt(Val(SettingRow(MstTbl16.AfterColumn)))
        AfRw = CInt(Val(SettingRow(MstTbl16.AfterRow)))
        LabelCol = CInt(Val(SettingRow(MstTbl16.LabelColumn)))
    End Sub

    ''' <summary>
    ''' The form is disposed from inside its own FormClosing event, and then a collection is forced;
    ''' any error in either step is ignored.
    ''' </summary>
    Private Sub close_form(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles Me.FormClosing
        Try
            Me.Dispose(True)
            GC.Collect()
        Catch ex As Exception
        End Try

    End Sub

    Private Sub KeyDown_Formatr(ByVal sender As Object, ByVal e As KeyEventArgs) Handles tgv_Taxonomy.KeyDown
        ' Ctrl+Shift+Alt+Tab toggles the precision box, and disabling it also clears its text;
        ' this branch is tested before Ctrl+S.
        If e.Control And e.Shift And e.Alt And e.KeyCode = Keys.Tab Then
            If txt_Prec.Enabled = False Then
                txt_Prec.Enabled = True
            Else
                txt_Prec.Enabled = False
                txt_Prec.Text = ""
            End If
        ElseIf e.Control And e.KeyCode = Keys.S Then
            If tgv_Taxonomy.CurrentNode IsNot Nothing Then
                With tgv_Taxonomy.CurrentNode
                    Save_DataInTable(CStr(.Tag(0)))
                End With
            End If
        End If
    End Sub

    Private Sub StartBackgroundProcess(ByVal sender As Object, ByVal e As DoWorkEventArgs) Handles bkw_FillTree.DoWork
        ' DoWork runs on a thread-pool thread, so the branch taken there is BeginInvoke:
        ' LoadTaxonomyTree is queued onto the UI thread and DoWork returns without waiting; the
        ' Invoke branch runs it synchronously.
        If Me.InvokeRequired Then
            Dim _DoProcess As New DoProcess(AddressOf LoadTaxonomyTree)
            Dim res As IAsyncResult = Me.BeginInvoke(_DoProcess)
        Else
            Dim _DoProcess As New DoProcess(AddressOf LoadTaxonomyTree)
            Dim Result As Object = Me.Invoke(_DoProcess)

        End If
    End Sub

    ''' <summary>
    ''' Rebuilds the grid from scratch: the tables are regenerated, the grid and lookup hashtables
    ''' are reset, and then one root is added for each Table10 row at level 1.
    ''' </summary>
    Private Sub RebuildTaxonomyTree()
        BuildDataTables()

        tgv_Taxonomy.Nodes.Clear()

        _itemIndexes = New Hashtable
        _conceptIndexes = New Hashtable
        _isExpanded = False

        For Each RowDt As DataRow In ModelDataSet.Tables(DStableNames.Table10).Select(DB_Table10.Level & "=1")
            Try
                ' A fresh builder for each root means text collected by PopulateTaxonomyTree is
                ' written out per root, not carried over.
                _xmlBuilder = New System.Text.StringBuilder

                Dim tNode As AdvancedDataGridView.TreeGridNode
                tNode = tgv_Taxonomy.Nodes.Add("")
                Dim RootNode As AdvancedDataGridView.TreeGridNode = tgv_Taxonomy.Nodes(0)
                Dim tn As TreeNode
                tn = New TreeNode

                ' _rowCounter is never reset here, so numbering continues from any earlier value
                ' and the same number goes both into cell 0 and into the dt_taxonomy row.
                RootNode.Cells(0).Value = _rowCounter + 1
                _rowCounter += 1

                Dim NewRow As DataRow = dt_taxonomy.Rows.Add(_rowCounter,
                                                        Val(RowDt(DB_Table10.ElementNO)),
                                                        0,
                                                        Val(RowDt(DB_Table10.Level)),
                                                        RowDt(DB_Table10.ElementLabel),
                                                        "0.00",
                                                        "0.00",
                                                        "0.00",
                                                        "0.00",
                                                        "0.00",
                                                        "0.00",
                                                        0,
                                                        "",
                                                        1
                                                        )

                ' Tag(0) is the element number that FillRootNodeCells and the save shortcut read;
                ' Tag(1) is "Direct" or "Indirect" when the cash-flow type matches either one
                ' ignoring case and spaces, and otherwise the raw column value.
                RootNode.Tag = New ArrayList
                RootNode.Tag.Add(RowDt(DB_Table10.ElementNO))
                If UCase(Trim(CStr(RowDt(DB_Table10.CashFlowType)))) = "DIRECT" Then
                    RootNode.Tag.Add("Direct")
                ElseIf UCase(Trim(CStr(RowDt(DB_Table10.CashFlowType)))) = "INDIRECT" Then
                    RootNode.Tag.Add("Indirect")
                Else
                    RootNode.Tag.Add(RowDt(DB_Table10.CashFlowType))
                End If

                ' An empty child node is added before population, so the root has a child entry
                ' from the start.
                RootNode.Nodes.Add(New AdvancedDataGridView.TreeGridNode)
                Try
                    RootNode.Cells(1).Value = RowDt(DB_Table10.ElementLabel)
                Catch ex As Exception
                End Try

                RootNode.ImageIndex = 19

                PopulateTaxonomyTree(RowDt, RootNode, ModelDataSet.Tables(DStableNames.Table10), "", 1)

                If _xmlBuilder.ToString <> "" Then
                    ' The writer opens in append mode, so each root's text is added to the end of
                    ' wfc.txt instead of replacing it.
                    Dim txtwrt As System.IO.StreamWriter = New IO.StreamWriter(App.AppPaths2.o_sdir & "\xml\wfc.txt", True)
                    txtwrt.Write(_xmlBuilder.ToString)
                    txtwrt.Flush()
                    txtwrt.Close()
                End If

            Catch ex As Exception
            End Try
        Next

        Try
            ' Expanding and pumping messages happen before the wait form is closed, so the
            ' expanded tree is drawn first.
            Dim op As Boolean = tgv_Taxonomy.Nodes(0).Expand()
            _isExpanded = True
            Application.DoEvents()
            App.AppSettings.WaitForm.Close()

        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Initialises the remote connection, downloads and decompresses Table17, and reads its first
    ''' row into the form's fields; the return value is the unit text for App.AppSettings.ItemCount.
    ''' </summary>
    Private Function LoadReportSettings() As String
        _remoteServer.InitialiseConn(App.AppSettings.Connection, App.AppSettings.ConnectionString & App.AppSettings.SourcePath, App.AppPaths2.o_sdir, App.AppSettings.Decompressdimentaion)
        Dim bs_dt As DataTable = WebControlCS.DataSetCodec.DecompressDataTable(_remoteServer.GetDataTableNew(App.AppSettings.Connection, DStableNames.Table17, App.AppSettings.ConnectionStatus), App.AppPaths2.StartupPath)
        Dim VIEW_Option_Table18 As DataRow = bs_dt.Rows(0)

        EntityName = Trim(CStr(VIEW_Option_Table18(MstTbl18.Current_FY))) : PeriodName = Trim(CStr(VIEW_Option_Table18(MstTbl18.Previous_FY)))

        DeleteFlag = Trim(CStr(VIEW_Option_Table18(MstTbl18.Signatory)))

        ' Non-empty address parts are joined with ", ", the pin code is added without a separator,
        ' and the email goes on a new line; Address1 "A", City "B" and PinCode "1" give "A, B, 1".
        CategoryCode = CStr(IIf(Trim(CStr(VIEW_Option_Table18(MstTbl18.Address1))) <> "", Trim(CStr(VIEW_Option_Table18(MstTbl18.Address1))) & ", ", "") &
                            IIf(Trim(CStr(VIEW_Option_Table18(MstTbl18.Address2))) <> "", Trim(CStr(VIEW_Option_Table18(MstTbl18.Address2))) & ", ", "") &
                            IIf(Trim(CStr(VIEW_Option_Table18(MstTbl18.Address3))) <> "", Trim(CStr(VIEW_Option_Table18(MstTbl18.Address3))) & ", ", "") &
                            IIf(Trim(CStr(VIEW_Option_Table18(MstTbl18.City))) <> "", Trim(CStr(VIEW_Option_Table18(MstTbl18.City))) & ", ", "") &
                            IIf(Trim(CStr(VIEW_Option_Table18(MstTbl18.State))) <> "", Trim(CStr(VIEW_Option_Table18(MstTbl18.State))) & ", ", "") &
                            IIf(Trim(CStr(VIEW_Option_Table18(MstTbl18.PinCode))) <> "", Trim(CStr(VIEW_Option_Table18(MstTbl18.PinCode))), "") &
                            IIf(Trim(CStr(VIEW_Option_Table18(MstTbl18.Email))) <> "", vbCrLf & Trim(CStr(VIEW_Option_Table18(MstTbl18.Email))), ""))

        ClosureLabel = ""

        NatureOfReport = CStr(IIf(Trim(CStr(VIEW_Option_Table18(MstTbl18.NatureOfReport))) = "", "", ""))
        typofcashflow = Trim(CStr(VIEW_Option_Table18(MstTbl18.TypeOfCashFlow)))
        typofcashflow = CStr(IIf(Trim(UCase(typofcashflow)) = "", "", typofcashflow))

        If Trim(CStr(VIEW_Option_Table18(MstTbl18.YearOfOperation))) = "" Then
            ' The checkbox is ticked exactly when the YearOfOperation column is blank.
            YearOfOperationCheckBox.Checked = True
        Else
            YearOfOperationCheckBox.Checked = False
        End If

        ' Each unit maps to its multiplier as text, for example Lakhs to "100000"; Millions gives
        ' "", and a value matching no case leaves the String result as Nothing.
        If App.AppSettings.ItemCount = RoundingLevel.Rupees Or App.AppSettings.ItemCount = RoundingLevel.Rupees Then
            LoadReportSettings = "Rs"
        ElseIf App.AppSettings.ItemCount = RoundingLevel.Hundred Then
            LoadReportSettings = "100"
        ElseIf App.AppSettings.ItemCount = RoundingLevel.Thousand Then
            LoadReportSettings = "1000"
        ElseIf App.AppSettings.ItemCount = RoundingLevel.Lakhs Then
            LoadReportSettings = "100000"
        ElseIf App.AppSettings.ItemCount = RoundingLevel.Crores Then
            LoadReportSettings = "10000000"
        ElseIf App.AppSettings.ItemCount = RoundingLevel.Millions Then
            LoadReportSettings = ""
        End If
    End Function

    ''' <summary>
    ''' Starts from the first matching Table19 value and adds every matching Table7 value; Table19
    ''' "100" plus Table7 rows 20 and 5 gives "125".
    ''' </summary>
    Private Function SumMatchingValues(ByVal ConRle As String, ByVal OtherClo As String) As String
        Dim sumval As String
        Dim ListSelVal As DataRow() = ModelDataSet.Tables(DStableNames.Table19).Select(DB_Table13.ConceptRule & "='" & ConRle & "' and " & DB_Table13.elementName & " = '" & OtherClo)
        If ListSelVal.Length > 0 Then
            sumval = CStr(CDbl(CStr(ListSelVal(0)(DB_Table19.ValueTotalOp & "_" & DB_Table19.Value))))
        End If
        ListSelVal = ModelDataSet.Tables(DStableNames.Table7).Select(DB_Table13.ConceptRule & "='" & ConRle & "' and " & DB_Table7.ColumnName.ElementName & " = '" & OtherClo)
        If ListSelVal.Length > 0 Then

            For Each dt As DataRow In ListSelVal
                ' When no Table19 row matched, sumval is still Nothing, which CDbl reads as 0; if
                ' neither table matches, Nothing is returned.
                sumval = CStr(CDbl(sumval) + CDbl(CStr(dt(DB_Table7.ColumnName.Value))))
            Next

        End If
        Return sumval
    End Function
End Class
