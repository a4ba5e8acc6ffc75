' Sets up the notes-tagging form and its spreadsheet and tree helpers. On load it builds the empty
' current and previous tag tables and their deletion tables, makes sure a per-company Versioning
' folder exists, and loads a sheet when a script file is found there. Sheet events copy the grid,
' scrollbar and heading settings from mdlNotes onto the active sheet. Node resolvers climb
' TreeGridNode parents by the numeric level in Tag(0). AppendNodeRows writes totals from a "Total"
' node's children into the four shared tables, then repeats the work for each parent.
Imports System.IO
Imports AdvancedDataGridView
Imports AxOWC11

Partial Public Class frm_TagNotes
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Copies the three display settings from mdlNotes onto whichever sheet is active; any COM
    ''' failure is only printed to the debug output.
    ''' </summary>
    Private Sub ApplySheetOptions(ByVal e As Object, ByVal f As System.EventArgs)
        Try

            AxSpreadsheet1.ActiveSheet.Gridlines = mdlNotes.MSExcelGridLinesDisplay
            AxSpreadsheet1.ActiveSheet.Scrollbars = mdlNotes.MSExcelScrollBarDisplayed
            AxSpreadsheet1.ActiveSheet.DisplayHeading = mdlNotes.MSExcelHeadingsDisplay
        Catch ex As Exception
            Debug.Print(ex.Message)
        End Try
    End Sub
    Private Sub ProcessPendingKeys(ByVal e As Object, ByVal f As System.EventArgs)
        Try

            ' Each failing key is caught inside the loop, so one bad entry does not stop the keys
            ' after it.
            For k = 0 To _itemList.Count - 1

                Try
                    Dim KeyScma As String = dsfn.parseValueObject(_itemList.Item(k).ToString)
                    WriteNoteCells(KeyScma)

                Catch ex As Exception
                    Debug.Print(ex.Message)
                End Try
            Next

            ' The list is replaced after the loop, so each queued key is written once per call. If
            ' the loop itself throws, the outer Catch skips this line and the keys stay queued.
            _itemList = New ArrayList

        Catch ex As Exception
            Debug.Print(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Runs the same settings as ApplySheetOptions again, because switching to another sheet
    ''' exposes that sheet's own display settings.
    ''' </summary>
    Private Sub OnSheetChanged(e As Object, f As AxOWC11.ISpreadsheetEventSink_SheetChangeEvent)
        Try

            AxSpreadsheet1.ActiveSheet.Gridlines = mdlNotes.MSExcelGridLinesDisplay
            AxSpreadsheet1.ActiveSheet.Scrollbars = mdlNotes.MSExcelScrollBarDisplayed
            AxSpreadsheet1.ActiveSheet.DisplayHeading = mdlNotes.MSExcelHeadingsDisplay


        Catch ex As Exception
            Debug.Print(ex.Message)

        End Try
    End Sub
    ''' <summary>
    ''' Maps a node to its level-1 container by the number in Tag(0). Level 0 gives its first child,
    ''' level 1 gives itself, and deeper nodes climb to the nearest ancestor at level 1. Example: a
    ''' level-3 node under a level-2 parent under a level-1 grandparent returns the grandparent. Val
    ''' gives 0 for text that is not numeric.
    ''' </summary>
    Private Function ResolveTargetNode(ByVal e As TreeGridNode) As TreeGridNode
        Dim f As TreeGridNode


        If Val(CType(e, TreeGridNode).Tag(0)) = 0 Then
            f = e.Nodes(0)

        ElseIf Val(CType(e, TreeGridNode).Tag(0)) = 1 Then
            f = e

        Else
            Dim k As TreeGridNode = e
            While Val(k.Parent.Tag(0)) <> 1
                k = k.Parent
            End While
            f = k.Parent
        End If

        Return f
    End Function
    ''' <summary>
    ''' Works like ResolveTargetNode but stops at level 0. Index 0 returns the first child of the
    ''' node GetNode finds for 0. Any other index returns its node if that node is level 0,
    ''' otherwise its nearest level-0 ancestor.
    ''' </summary>
    Private Function LocateNodeForIndex(e As Integer) As TreeGridNode
        Dim f As TreeGridNode
        If e = 0 Then
            f = GetNode(e, Nothing).Nodes(0)
        Else
            Dim k As TreeGridNode = GetNode(e, Nothing)
            If Val(k.Tag(0)) = 0 Then
                f = k
            Else
                While Val(k.Parent.Tag(0)) <> 0
                    k = k.Parent
                End While
                f = k.Parent
            End If
        End If
        Return f
    End Function
    Private Function LookupNodeByRowIndex(e As Integer) As TreeGridNode
        Dim f As TreeGridNode
        Dim RootIndex As Integer
        ' Needs a row whose Indx equals the index, because Select(...)(0) throws on an empty
        ' result. That row's RootNode names a second row, whose Formula is the index passed to
        ' GetNode.
        RootIndex = dsfn.ValueToInteger(dsfn.parseValueObject(TagData.Tables(0).Select("Indx = " & e)(0).Item("RootNode")))
        Dim ParentIndex As Integer
        ParentIndex = dsfn.ValueToInteger(dsfn.parseValueObject(TagData.Tables(0).Select("Indx = '" & RootIndex & "'")(0).Item("Formula")))
        f = GetNode(ParentIndex, Nothing)

        Return f
    End Function
    ''' <summary>
    ''' Follows the same level-0 climb as LocateNodeForIndex, but starts from the calculation tree
    ''' through GetCalcNode.
    ''' </summary>
    Private Function ResolveCalcNode(e As Integer) As TreeGridNode
        Dim f As TreeGridNode

        If e = 0 Then
            f = GetCalcNode(e, Nothing).Nodes(0)
        Else
            Dim k As TreeGridNode = GetCalcNode(e, Nothing)
            If Val(k.Tag(0)) = 0 Then
                f = k
            Else
                While Val(k.Parent.Tag(0)) <> 0
                    k = k.Parent
                End While
                f = k.Parent
            End If
        End If
        Return f

    End Function
    Private Sub OnFormLoad(ByVal e As Object, ByVal f As System.EventArgs) Handles Me.Load
        Me.WindowState = FormWindowState.Maximized
        ' The header check ignores case, since both sides are upper-cased before comparing.
        If UCase(AppHelpers.AppSettings.HeaderText) = UCase("HeaderValue") Then
            Me.WebCombo1.Items.Add("ComboItem")
        End If
        Me.WebTextBox1.Text = SignsOpt.CompanyName
        ' The four tables are built before the year is selected and before any sheet is loaded.
        LoadDataTables()
        Me.Cmb_SelectYear.SelectedIndex = 0

        Dim objDirInfo As DirectoryInfo
        ' The company id is joined straight onto "Versioning" with no separator. For example, id 7
        ' gives StartupPath\Versioning7.
        If Not Directory.Exists(Application.StartupPath & "\Versioning" & AppHelpers.AppSettings.CompanyId) Then
            objDirInfo = Directory.CreateDirectory(Application.StartupPath & "\Versioning" & AppHelpers.AppSettings.CompanyId)
        End If


        If File.Exists(Application.StartupPath & "\Versioning" & AppHelpers.AppSettings.CompanyId & "\toolExtInt.js") Then
            Dim g As EventArgs
            g = New System.EventArgs
            ' A sheet is loaded only when toolExtInt.js exists in the company folder. The load
            ' gets this form's sender and a new empty EventArgs.
            Me.LoadSheet(e, g)

        End If
        Try
            ' The first five columns are made unsortable. If the grid has fewer columns, the
            ' exception is only printed and loading goes on.
            CalendarTree.Columns(0).SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
            CalendarTree.Columns(1).SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
            CalendarTree.Columns(2).SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
            CalendarTree.Columns(3).SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
            CalendarTree.Columns(4).SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Catch ex As Exception
            Debug.Print(ex.Message)
        End Try

    End Sub
    Private Sub LoadDataTables()
        TagTable = New DataTable()
        ' Column order matters because AppendNodeRows adds rows by position: Formula, Data,
        ' ParticularFormula, Particular, AccountNumber, SheetName, with RowType left unset.
        Dim Sprdcolm1 As DataColumn = TagTable.Columns.Add("Formula",
                                                                System.Type.GetType("System.Int32"))

        Dim SprdcolmVal As DataColumn = TagTable.Columns.Add("Data",
                                                                System.Type.GetType("System.Int32"))

        Dim NotSprdColm As DataColumn = TagTable.Columns.Add("ParticularFormula",
                                                                System.Type.GetType("System.Int32"))

        Dim SprdcolmPart As DataColumn = TagTable.Columns.Add("Particular",
                                                                System.Type.GetType("System.String"))

        Dim LabelColm As DataColumn = TagTable.Columns.Add("AccountNumber",
                                                                System.Type.GetType("System.String"))

        Dim SheetNameColm As DataColumn = TagTable.Columns.Add("SheetName",
                                                                System.Type.GetType("System.String"))

        Dim RotColm As DataColumn = TagTable.Columns.Add("RowType",
                                                                System.Type.GetType("System.String"))
        TagTable.AcceptChanges()

        ' Copy takes the schema and the rows, which are still empty here, so the previous-period
        ' table starts with the same seven columns.
        Prevdt = TagTable.Copy

        Prevdt.AcceptChanges()

        DtDel = New DataTable()

        Dim Sprdcolm1del As DataColumn = DtDel.Columns.Add("Formula",
                                                               System.Type.GetType("System.Int32"))

        Dim SprdcolmValto As DataColumn = DtDel.Columns.Add("Particular",
                                                                System.Type.GetType("System.String"))

        DtDel.AcceptChanges()

        PrevDtDel = DtDel.Copy

        PrevDtDel.AcceptChanges()

    End Sub

    Private Function CollectSheetValues() As List(Of String)
        Dim ls As List(Of String) = New List(Of String)
        Try
            Dim i As Integer

            ' Returns the row's label text and its position as "row,column|sheetIndex". The
            ' LabelCol cell is tried first, then columns left of the active cell from left to
            ' right. Example: active cell at row 5, column 4, with LabelCol empty and "Cash" in
            ' column 2 on sheet 1, gives "Cash" and "5,2|1".
            If AutoFill Then
                If Not CStr(dsfn.parseValueObject(AxSpreadsheet1.ActiveSheet.Cells(AxSpreadsheet1.ActiveCell.Row, LabelCol).Value)) = "" Then
                    ls.Add(AxSpreadsheet1.ActiveSheet.Cells(AxSpreadsheet1.ActiveCell.Row, LabelCol).Value)
                    ls.Add(AxSpreadsheet1.ActiveCell.Row & "," & LabelCol & "|" & AxSpreadsheet1.ActiveSheet.Index)
                    Return ls
                End If

                For i = 1 To AxSpreadsheet1.ActiveCell.Column - 1
                    If Not CStr(dsfn.parseValueObject(AxSpreadsheet1.ActiveSheet.Cells(AxSpreadsheet1.ActiveCell.Row, i).Value)) = "" Then
                        ls.Add(AxSpreadsheet1.ActiveSheet.Cells(AxSpreadsheet1.ActiveCell.Row, i).Value)
                        ls.Add(AxSpreadsheet1.ActiveCell.Row & "," & i & "|" & AxSpreadsheet1.ActiveSheet.Index)
                        Return ls
                    End If
                Next
            End If
            ' Two empty strings mean AutoFill is off or no label was found before the active
            ' column.
            ls.Add("")
            ls.Add("")
        Catch ex As Exception
            ' "Error" in the first slot marks a failure while reading a cell.
            ls.Add("Error")
            ls.Add("")

        End Try

        Return ls
    End Function
    Private Sub AppendNodeRows(Indx As Integer)
        Try
            Dim ds As TreeGridNode


            ds = GetNode(Indx, Nothing)
            ' Only nodes whose first cell contains "Total" are recomputed. The match is
            ' case-sensitive.
            If ds.Cells(0).Value.ToString.Contains("Total") Then
                Dim childnode As TreeGridNode
                childnode = FindMatchingChildNode(Indx)
                If Not childnode Is Nothing Then
                    Dim iFromWhichItTook As Double = 0
                    Dim iFromWhichItTook1 As Double = 0
                    For Each otg As TreeGridNode In ds.Nodes


                        ' Only direct children whose Tag(2) equals the matched child's Tag(2) feed
                        ' GetAmnt1, each by its own Tag(1) index. The two values it leaves are
                        ' written to cells 5 and 6.
                        If otg.Tag(2) = childnode.Tag(2) Then
                            GetAmnt1(CInt(Val(otg.Tag(1))), iFromWhichItTook, iFromWhichItTook1)

                        End If
                    Next

                    childnode.Cells(5).Value = iFromWhichItTook
                    childnode.Cells(6).Value = iFromWhichItTook1
                    childnode.Cells(7).Value = dsfn.parseValueObject(childnode.Cells(8).Value)
                    ' The child's own two tables are emptied first, so each call leaves exactly
                    ' one current row and one previous row in them.
                    CType(childnode.Tag(3), DataTable).Rows.Clear()
                    CType(childnode.Tag(4), DataTable).Rows.Clear()
                    Dim dr = CType(childnode.Tag(3), DataTable).Rows.Add(0, dsfn.ValueToInteger(childnode.Tag.Indx(1)), iFromWhichItTook, "", childnode.Cells(8).Value.ToString, "")
                    Dim dre1 = CType(childnode.Tag(4), DataTable).Rows.Add(0, dsfn.ValueToInteger(childnode.Tag.Indx(1)), iFromWhichItTook1, "", childnode.Cells(8).Value.ToString, "")
                    ' A deletion record with the child's Tag(1) index goes into both deletion
                    ' tables, so current and previous are processed alike.
                    Dim drDel = PrevDtDel.Rows.Add(Val(childnode.Tag(1)), "")
                    Dim dre = DtDel.Rows.Add(Val(childnode.Tag(1)), "")
                    ' The previous-period tables get the second amount and the current tables get
                    ' the first, in the ParticularFormula position.
                    Dim drep = Prevdt.Rows.Add(0, dsfn.ValueToInteger(childnode.Tag.Indx(1)), iFromWhichItTook1, "", childnode.Cells(8).Value.ToString, "")
                    Dim drePrev = TagTable.Rows.Add(0, dsfn.ValueToInteger(childnode.Tag.Indx(1)), iFromWhichItTook, "", childnode.Cells(8).Value.ToString, "")

                    ' Recurses to the parent's index, so totals move upward while each ancestor is
                    ' a "Total" node with a matching child. Each level catches its own errors, so
                    ' rows already added below are kept.
                    AppendNodeRows(CInt(Val(ds.Parent.Tag(1))))
                End If
            End If

        Catch ex As Exception
            Debug.Print(ex.Message)
        End Try
    End Sub
End Class
