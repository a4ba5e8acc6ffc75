' Shows a tree grid of report rows with amounts for each source table. sendOption receives the
' amount, voucher and label DataSets, LoadToPrintSetting fetches the tree and label tables into
' DstParent, Fill_Reports lays out the columns, and FillTaxonomyTree builds each root through the
' DataRow LoadNodes. That overload recurses through ordinary rows and hands CONS rows to the
' Integer LoadNodes, LoadUnitNodes and LoadLastNodes, which share the form's index hashtables, the
' Childs log, LastLevel, lastnode_, DTBCLICK and ParenNode_Details. Every node built gets a Tag
' list, a column 1 description, per-table amounts summed from DtsSaveData and a key in the last
' column. Double-clicking an amount cell opens a detail dialog, and Shift+F or the print button
' prints the grid.
Imports System.IO
Imports System.Text
Imports AdvancedDataGridView
Imports App

''' <summary>
''' Most fields below are shared by all the recursive builders and by every root, so values left by
''' one part of a build, such as LastLevel or DTBCLICK, are still there when the next part reads
''' them.
''' </summary>
Public Class Frm_Consolidation
    ''' <summary>
    ''' Created anew on each LoadToPrintSetting call and used only there to fetch DstParent.
    ''' </summary>
    Private ConnFormReg As RemoteClass.RemoteServer
    Dim GTCOM As OleDbCommand
    Dim DtADPParent As OleDbDataAdapter
    ''' <summary>
    ''' Filled by LoadToPrintSetting. TblTree holds the tree rows, TblLabel maps a label key to
    ''' Value_, Value_1, LevelType and NUMLevel, and TblDesc gives the text for column 1. Every
    ''' builder reads it, so it must be loaded before Fill_Reports or FillTaxonomyTree runs.
    ''' </summary>
    Dim DstParent As DataSet
    ''' <summary>
    ''' Holds the NUMLevel of the last row whose CodeType is ACC, whether LoadNodes or
    ''' LoadLabelNodes saw it. LoadLabelNodes filters amounts by Unit with it, so its value depends
    ''' on the order in which nodes were built.
    ''' </summary>
    Dim DTBCLICK As String = ""
    ''' <summary>
    ''' Maps a row Value, and also any non-empty DCType, to the node's FullIndexPath. The first node
    ''' stored under a key keeps it. A repeated Value is written to Childs instead.
    ''' </summary>
    Dim hashtblTreeNode As Hashtable
    ''' <summary>
    ''' One DataTable per source. Each table adds a previous/current column pair in Fill_Reports,
    ''' and node amounts are summed from its rows, so the table order here fixes the column order of
    ''' the amounts.
    ''' </summary>
    Dim DtsSaveData As DataSet
    ''' <summary>
    ''' Searched table by table in Find_value_Of_Column when TblLabel has no row for a node.
    ''' </summary>
    Dim Dstsave_Lable As DataSet
    ''' <summary>
    ''' Must hold a table with the same name as each DtsSaveData table, since the double-click
    ''' handler copies both by that name.
    ''' </summary>
    Dim DtsSave_Voucher As DataSet
    ''' <summary>
    ''' Passed as Level or StartLevel in every recursive call, so every node below the first level
    ''' sees 8 there. Fill_Columns sets it back to 8.
    ''' </summary>
    Dim row_Index_Hasstelement As Integer = 8
    ''' <summary>
    ''' Maps CStr(Tag(0)) to FullIndexPath. A repeated key is ignored without being logged, unlike
    ''' in hashtblTreeNode.
    ''' </summary>
    Dim hashnode As Hashtable
    Dim DTColumns As DataTable
    ''' <summary>
    ''' Reset for each root in FillTaxonomyTree. It collects one line per repeated Value, as value,
    ''' title and parent title joined by " | ", and is appended to DuplicateNodes.txt once that root
    ''' is built.
    ''' </summary>
    Dim Childs As StringBuilder
    ''' <summary>
    ''' Rebuilt for each unit row and walked with For Each. Code called from inside those loops must
    ''' not reassign it; the Integer LoadNodes and LoadLastNodes that those loops call do not.
    ''' </summary>
    Dim ParenNode_Details As ArrayList
    ''' <summary>
    ''' Shared by every recursion level and every root.
    ''' </summary>
    Dim lastnode_ As Boolean = False
    ''' <summary>
    ''' Set only in the CONS, LevelType 1 branch of the DataRow LoadNodes. The Integer LoadNodes
    ''' reads it when a Level 1 walk reaches a code with no child rows. If its lookup fails, it
    ''' keeps the value from an earlier row or root.
    ''' </summary>
    Dim LastLevel As Integer = 0

    ''' <summary>
    ''' The three sets must be passed here before anything else runs, because Fill_Reports and every
    ''' amount lookup read DtsSaveData. Nothing is built when the server load leaves DstParent or
    ''' its TblTree missing.
    ''' </summary>
    Public Sub sendOption(ByVal dsss As DataSet, ByVal ds_voucher As DataSet, ByVal ds_lbl As DataSet)
        DtsSaveData = dsss
        DtsSave_Voucher = ds_voucher
        Dstsave_Lable = ds_lbl

        LoadToPrintSetting()
        If DstParent Is Nothing OrElse DstParent.Tables("TblTree") Is Nothing Then Exit Sub
        ' The columns must exist before the tree is filled, since the fill code writes cells by
        ' index.
        Fill_Reports()
        FillTaxonomyTree()
        Dim res As Boolean = tgv_Taxonomy.Nodes(0).Expand()

        Me.WindowState = FormWindowState.Maximized
    End Sub

    ''' <summary>
    ''' Turns an amount text into display text. With ScaleValue 0, only the part before the dot is
    ''' kept and shown as a whole number with group separators, so "1234.56" gives Val("1234") =
    ''' 1234, shown as "1,234". Digits after the dot are dropped, not rounded. With any other
    ''' ScaleValue, the amount is multiplied by 1,000,000, cut at the dot, divided back and shown
    ''' with at most two decimals: "12.3456" becomes 12345600, then 12.3456, shown as "12.35".
    ''' </summary>
    Private Function ChangeNumber_(ByVal NumText As String, ByVal ScaleValue As Integer) As String
        Dim result As Double
        If ScaleValue = 0 Then
            If NumText.Contains(".") Then
                ' The +1,000,000,000,000,000 and -100,000,000 corrections apply only when Val of
                ' the text from the dot onward reaches those sizes. For an ordinary fraction such
                ' as ".56" that value is 0.56, so the plain integer part is used.
                If Val(NumText) >= 1000000000 Then
                    If Val(NumText.Substring(NumText.IndexOf("."))) >= 1000000000000 Then
                        result = Val(Mid(NumText, 1, NumText.IndexOf("."))) + 1000000000000000
                        Return Format(result, "#,##0")
                    Else
                        result = Val(Mid(NumText, 1, NumText.IndexOf(".")))
                        Return Format(result, "#,##0")
                    End If
                Else
                    If Val(NumText.Substring(NumText.IndexOf("."))) >= 100000000 Then
                        result = Val(Mid(NumText, 1, NumText.IndexOf("."))) - 100000000
                        Return Format(result, "#,##0")
                    Else
                        result = Val(Mid(NumText, 1, NumText.IndexOf(".")))
                        Return Format(result, "#,##0")
                    End If

                End If
            Else
                ' With no dot the whole text goes through Val. The callers pass CStr of a number,
                ' so no group separators are present to stop Val early.
                result = Val(NumText)
                Return Format(result, "#,##0")

            End If
        Else
            ' CDec rounds the double to 15 significant digits, and CStr of a Decimal never uses
            ' exponent form. So 12.3456 * 1,000,000 reads "12345600", and the dot test below finds
            ' no dot.
            NumText = CStr(CDec(Val(NumText) * 1000000))
            If NumText.Contains(".") Then
                If Val(NumText) >= 1000000000 Then
                    If Val(NumText.Substring(NumText.IndexOf("."))) >= 1000000000000 Then
                        result = (Val(Mid(NumText, 1, NumText.IndexOf("."))) + 1000000000000000) / 1000000
                        Return Format(result, "#,##0.##")
                    Else
                        result = Val(Mid(NumText, 1, NumText.IndexOf("."))) / 1000000
                        Return Format(result, "#,##0.##")
                    End If
                Else
                    If Val(NumText.Substring(NumText.IndexOf("."))) >= 100000000 Then
                        result = (Val(Mid(NumText, 1, NumText.IndexOf("."))) - 100000000) / 1000000
                        Return Format(result, "#,##0.##")
                    Else
                        ' Up to six decimal places survive the cut at the dot, but the mask below
                        ' shows at most two of them.
                        result = Val(Mid(NumText, 1, NumText.IndexOf("."))) / 1000000
                        Return Format(result, "#,##0.##")
                    End If

                End If
            Else
                result = Val(NumText) / 1000000
                Return Format(result, "#,##0.##")

            End If
        End If

    End Function

    ''' <summary>
    ''' Uses AppSettings.HourFilter as the scale switch, so every amount cell in the grid follows
    ''' that one setting: 0 gives whole numbers, and any other value gives at most two decimals.
    ''' </summary>
    Private Function ChangeNumber_(ByVal NumText As String) As String
        Return ChangeNumber_(NumText, AppSettings.HourFilter)
    End Function

    ''' <summary>
    ''' Fills the last grid column for a node, with Tag(7) as the key. For nodes built from their
    ''' own row, Tag(7) is the row's LevelLastName; for nodes from the Integer LoadNodes, it is the
    ''' inherited C_ValueName. TblLabel is tried first, then each table of Dstsave_Lable in order,
    ''' and the first match's NUMLevel wins. A Tag with fewer than eight items throws, the exception
    ''' is absorbed, and the cell is left as it was.
    ''' </summary>
    Private Sub Find_value_Of_Column(ByVal _nod As TreeGridNode)
        Dim rowchld() As DataRow
        Try
            Dim Dt As DataTable = DstParent.Tables("TblLabel")
            rowchld = Dt.Select("LevelLastName = '" & SessionState.ToStr(_nod.Tag(7)) & "'")
            If rowchld.Length > 0 Then
                ' With two DtsSaveData tables the grid has 2 + 2*2 + 3 = 9 columns, so this writes
                ' column 8, the key column added last in Fill_Reports.
                _nod.Cells(tgv_Taxonomy.ColumnCount - 1).Value = rowchld(0)("NUMLevel")
                Exit Sub
            End If
            For Each DtLabel As DataTable In Dstsave_Lable.Tables
                rowchld = DtLabel.Select("LevelLastName = '" & SessionState.ToStr(_nod.Tag(7)) & "'")
                If rowchld.Length > 0 Then
                    _nod.Cells(tgv_Taxonomy.ColumnCount - 1).Value = rowchld(0)("NUMLevel")
                    Exit Sub
                End If
            Next

            ' With no label match, the column 1 text that SetNodeDescription wrote earlier is
            ' copied here.
            _nod.Cells(tgv_Taxonomy.ColumnCount - 1).Value = _nod.Cells(1).Value
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds DTColumns as an empty schema: four Decimal amount columns, seven String key columns
    ''' and a Decimal HTM column. It adds no rows, and it also sets row_Index_Hasstelement back to
    ''' 8.
    ''' </summary>
    Private Sub Fill_Columns()
        row_Index_Hasstelement = 8
        DTColumns = New DataTable
        Dim cl1 As DataColumn = DTColumns.Columns.Add("Value", Type.GetType("System.Decimal"))
        Dim cl2 As DataColumn = DTColumns.Columns.Add("Res", Type.GetType("System.Decimal"))
        Dim cl3 As DataColumn = DTColumns.Columns.Add("CUnit", Type.GetType("System.Decimal"))
        Dim cl4 As DataColumn = DTColumns.Columns.Add("DUnit", Type.GetType("System.Decimal"))

        Dim cl5 As DataColumn = DTColumns.Columns.Add("LNum", Type.GetType("System.String"))
        Dim cl6 As DataColumn = DTColumns.Columns.Add("LNam", Type.GetType("System.String"))
        Dim cl7 As DataColumn = DTColumns.Columns.Add("CCType", Type.GetType("System.String"))
        Dim cl8 As DataColumn = DTColumns.Columns.Add("DCType", Type.GetType("System.String"))
        Dim cl9 As DataColumn = DTColumns.Columns.Add("CCode", Type.GetType("System.String"))
        Dim cl10 As DataColumn = DTColumns.Columns.Add("DCode", Type.GetType("System.String"))
        Dim cl11 As DataColumn = DTColumns.Columns.Add("Fmt", Type.GetType("System.String"))
        Dim cl_html As DataColumn = DTColumns.Columns.Add("HTM", Type.GetType("System.Decimal"))
        DTColumns.AcceptChanges()
    End Sub

    ''' <summary>
    ''' Builds the columns in the order the fill code counts them. Column 0 is the tree column with
    ''' the title, and column 1 receives SetNodeDescription's text. Then comes a previous/current
    ''' pair per DtsSaveData table, then the two sum columns, then the key column. The value loops
    ''' start at StartCol 1 and step by one, so adding, removing or reordering a column here shifts
    ''' every amount. A second call appends a second set of columns.
    ''' </summary>
    Private Sub Fill_Reports()
        Dim Column As New TreeGridColumn()
        Column.HeaderText = "عنوان تفصیل"
        Dim y As Integer = tgv_Taxonomy.Columns.Add(Column)
        Column.Width = 100

        Dim Column1 As New DataGridViewTextBoxColumn()
        Column1.HeaderText = "کد حسابداری"
        Dim y1 As Integer = tgv_Taxonomy.Columns.Add(Column1)
        Column1.Width = 100

        ' The pairs follow the DataSet's table order, the same order the fill loops walk.
        For Each DTs As DataTable In DtsSaveData.Tables
            Dim col_Previous_Date As New DataGridViewTextBoxColumn
            Dim Col_current_Date As New DataGridViewTextBoxColumn
            ' The table name in Tag marks these as amount columns. The double-click handler acts
            ' only on a column with a non-empty Tag and uses it to pick the table.
            col_Previous_Date.Tag = DTs.TableName
            Col_current_Date.Tag = DTs.TableName
            col_Previous_Date.Width = 100
            Col_current_Date.Width = 100
            col_Previous_Date.DataPropertyName = "Value_" & DTs.TableName & "_Prev"
            Col_current_Date.DataPropertyName = "Value_" & DTs.TableName & "_Cur"

            ' The double-click handler checks for the previous-year suffix, so changing this
            ' header text changes which ValueType it passes on.
            col_Previous_Date.HeaderText = DTs.TableName & " - سال قبل"
            Col_current_Date.HeaderText = DTs.TableName & " - سال جاری"

            Me.tgv_Taxonomy.Columns.AddRange(New DataGridViewColumn() {col_Previous_Date, Col_current_Date})
        Next

        ' These two columns receive SumPrevious and SumCurrent from the fill loops, whatever their
        ' DataPropertyName says. The key column, added last, receives Find_value_Of_Column's
        ' result.
        Dim col_Cunit As New DataGridViewTextBoxColumn
        Dim col_DUnit As New DataGridViewTextBoxColumn
        Dim col_key As New DataGridViewTextBoxColumn

        col_Cunit.Width = 100
        col_DUnit.Width = 100
        col_Cunit.DataPropertyName = "CUnit"
        col_DUnit.DataPropertyName = "DUnit"
        col_key.DataPropertyName = "Lnum"

        col_Cunit.HeaderText = "شرکت تابعه"
        col_DUnit.HeaderText = "شرکت کنترل کننده"
        col_key.HeaderText = "شماره"

        Me.tgv_Taxonomy.Columns.AddRange(New DataGridViewColumn() {col_Cunit, col_DUnit, col_key})
    End Sub

    ''' <summary>
    ''' Rebuilds the whole tree from TblTree. Roots are rows whose DeepLevel is one character long,
    ''' and each root's subtree comes from the DataRow LoadNodes with "Level_1" as the parent
    ''' column, so a root's direct children are the rows whose Level_1 equals its Value. A failure
    ''' inside one root drops only the rest of that root. A repeat call clears the nodes and both
    ''' index tables but keeps the columns.
    ''' </summary>
    Public Sub FillTaxonomyTree()
        tgv_Taxonomy.Nodes.Clear()
        hashtblTreeNode = New Hashtable
        hashnode = New Hashtable
        ' This Select sits outside the per-row Try. sendOption does not call this when the server
        ' load failed and DstParent or its TblTree is missing.
        Dim rows() As DataRow = DstParent.Tables("TblTree").Select("LEN(DeepLevel)=1")
        For Each DA As DataRow In rows
            Try
                ' A fresh builder for each root, so each append to the file holds only that root's
                ' repeats.
                Childs = New StringBuilder
                Dim ptp As TreeGridNode = tgv_Taxonomy.Nodes.Add("")
                Dim pn As TreeGridNode = ptp
                Dim pnNode As New System.Windows.Forms.TreeNode
                ' Roots carry only Value and a sign or name in Tag. The CONS branches pass Tag(1)
                ' of their node as the C_ValueName, so these two entries must stay first.
                pn.Tag = New ArrayList
                pn.Tag.Add(DA("Value"))
                ' The two special LevelLastName values become the markers "=" and "/".
                ' LoadUnitNodes reads "=" in a leaf's Tag(1) to decide whether that leaf gets the
                ' unit rows.
                If UCase(Trim(SessionState.Clean(DA("LevelLastName")))) = "ETT-OPI_STKHETR" Then
                    pn.Tag.Add("=")
                ElseIf UCase(Trim(SessionState.Clean(DA("LevelLastName")))) = "ETT-OPI_STKHETR-SHARE" Then
                    pn.Tag.Add("/")
                Else
                    pn.Tag.Add(DA("LevelLastName"))
                End If
                pn.DefaultCellStyle.ForeColor = Color.Blue
                Try
                    pn.Cells(0).Value = DA("NameTitle")
                Catch ex As Exception
                End Try
                pn.ImageIndex = 0
                ' Level 0 is used only for roots. Every deeper call passes row_Index_Hasstelement
                ' instead.
                LoadNodes(DA, pn, DstParent.Tables("TblTree"), "Level_1", 0)

                If SessionState.Clean(Childs.ToString) <> "" Then
                    ' The file is opened for appending next to the executable, so each build adds
                    ' to what earlier builds wrote.
                    Dim sw As New StreamWriter(Application.StartupPath & "\DuplicateNodes.txt", True)
                    sw.Write(Childs.ToString)
                    sw.Flush()
                    sw.Close()
                End If
            Catch ex As Exception
            End Try
        Next
    End Sub

    ''' <summary>
    ''' Replace removes every occurrence of the literal, and CommaCodeRemove then drops the
    ''' thousands separators, so the callers' Val reads the whole amount.
    ''' </summary>
    Private Function GetLableIniti(ByVal NumThird As String) As String
        Dim reslabl As String = CommaCodeRemove(Replace(NumThird, "IXBRModL", ""))
        Return reslabl
    End Function

    ''' <summary>
    ''' Builds children under node from the rows whose Level_0 equals indexnode, in one of three
    ''' ways. If node already has children, the call goes down to each leaf with the same indexnode,
    ''' so the same rows are grafted under every leaf. If exactly one row points at indexnode, that
    ''' row gets no node and the walk continues from its Value: with 10 → 11 → {12, 13}, nodes 12
    ''' and 13 land directly under node. With no rows at Level 1, LoadLastNodes fills from
    ''' LastLevel.
    ''' </summary>
    Private Sub LoadNodes(ByVal node As TreeGridNode, ByVal indexnode As Integer, ByVal dttable As DataTable, ByVal C_ValueName As String, Optional ByVal Level As Integer = 2, Optional ByVal StartLevel As Integer = 0, Optional ByVal to_fill As String = "", Optional ByVal abilityAdd As String = "")
        If node.HasChildren Then
            For Each nde_ As TreeGridNode In node.Nodes
                ' StartLevel, to_fill and abilityAdd are cleared here, while C_ValueName and Level
                ' go down unchanged.
                LoadNodes(nde_, indexnode, dttable, C_ValueName, Level, 0, "", "")
                If nde_.HasChildren Then
                    nde_.DefaultCellStyle.ForeColor = Color.Blue
                End If
            Next
        ElseIf dttable.Select("Level_0 = " & CStr(indexnode)).Length = 1 Then
            ' CInt throws if that single row's Value is not numeric, and the exception leaves this
            ' method for the caller's catch.
            LoadNodes(node, CInt(dttable.Select("Level_0 = " & CStr(indexnode))(0)("Value")), dttable, C_ValueName, Level, StartLevel, to_fill, abilityAdd)
            If node.HasChildren Then
                node.DefaultCellStyle.ForeColor = Color.Blue
                Exit Sub
            End If
        Else
            ' Only Level 1 walks, which the CONS branches start, fall back to LastLevel. With
            ' Level 8 and no rows, the loop below runs zero times and the node stays a leaf.
            If dttable.Select("Level_0 = " & CStr(indexnode)).Length = 0 And Level = 1 Then
                LoadLastNodes(node, LastLevel, dttable, StartLevel, CStr(node.Cells(1).Value), abilityAdd)
                Exit Sub
            End If
            Dim RowChild() As DataRow = dttable.Select("Level_0 = " & CStr(indexnode))
            For Each dd As DataRow In RowChild
                Try
                    Dim added As TreeGridNode = node.Nodes.Add(dd("NameTitle"))
                    Dim nde As TreeGridNode = node.Nodes(node.Nodes.Count - 1)
                    ' Tag layout, shared with the other builders except LoadLabelNodes: 0 Value, 1
                    ' sign or name, 2 Value_, 3 Value_1, 4 label key, 5 DeepLevel, 6 OrderT, 7 the
                    ' name Find_value_Of_Column looks up, 8 LevelType. Items 2, 3 and 8 are 0 when
                    ' TblLabel has no row for the node.
                    nde.Tag = New ArrayList
                    nde.Tag.Add(dd("Value"))
                    ' The TblLabel key here is whatever tgv_Taxonomy.FullPath returns for the new
                    ' node. The DataRow overload keys on DCType instead.
                    Dim LevaNodeName As String = tgv_Taxonomy.FullPath(nde, "")
                    If DstParent.Tables("TblLabel").Select("LevelLastName = '" & SessionState.ToStr(LevaNodeName) & "'").Length > 0 Then
                        Dim dds As DataRow = DstParent.Tables("TblLabel").Select("LevelLastName = '" & SessionState.ToStr(LevaNodeName) & "'")(0)
                        ' The sign comes from the inherited C_ValueName. A first-order row (OrderT
                        ' 1) keeps it as it is; otherwise "DR" becomes "/" and "CR" becomes "=".
                        ' So a first-order child under "DR" keeps "DR", and its own
                        ' non-first-order children get "/", which then passes down unchanged.
                        If Val(SessionState.Clean(dd("OrderT"))) = 1 Then
                            nde.Tag.Add(C_ValueName)
                        ElseIf UCase(Trim(C_ValueName)) = "DR" Then
                            nde.Tag.Add("/")
                        ElseIf UCase(Trim(C_ValueName)) = "CR" Then
                            nde.Tag.Add("=")
                        Else
                            nde.Tag.Add(C_ValueName)
                        End If
                        nde.Tag.Add(Val(SessionState.Clean(dds("Value_"))))
                        nde.Tag.Add(Val(SessionState.Clean(dds("Value_1"))))
                        nde.Tag.Add(LevaNodeName)
                        nde.Tag.Add(dd("DeepLevel"))
                        nde.Tag.Add(dd("OrderT"))
                        ' Tag(7) holds C_ValueName, not the row's LevelLastName, so
                        ' Find_value_Of_Column looks these nodes up by the inherited sign or name.
                        nde.Tag.Add(C_ValueName)
                        nde.Tag.Add(Val(SessionState.Clean(dds("LevelType"))))
                    Else
                        If Val(SessionState.Clean(dd("OrderT"))) = 1 Then
                            nde.Tag.Add(C_ValueName)
                        ElseIf UCase(Trim(C_ValueName)) = "DR" Then
                            nde.Tag.Add("/")
                        ElseIf UCase(Trim(C_ValueName)) = "CR" Then
                            nde.Tag.Add("=")
                        Else
                            nde.Tag.Add(C_ValueName)
                        End If
                        nde.Tag.Add(0)
                        nde.Tag.Add(0)
                        nde.Tag.Add(LevaNodeName)
                        nde.Tag.Add(dd("DeepLevel"))
                        nde.Tag.Add(dd("OrderT"))
                        nde.Tag.Add(C_ValueName)
                        nde.Tag.Add(0)
                    End If
                    ' Must run before Find_value_Of_Column, which copies column 1 when no label
                    ' row matches.
                    SetNodeDescription(nde)
                    If hashnode(CStr(nde.Tag(0))) Is Nothing Then
                        hashnode.Add(CStr(nde.Tag(0)), tgv_Taxonomy.FullIndexPath(nde))
                    End If
                    ' This overload records DCType but not Value in hashtblTreeNode and never
                    ' writes to Childs, so repeats made here are not logged.
                    Try
                        nde.Cells(0).Value = dd("NameTitle")
                        ' A NodeStyle containing TOTAL or SUM leaves the colour unset. The amount
                        ' block below runs only on blue nodes, so those rows get no amounts.
                        If UCase(Trim(SessionState.Clean(dd("NodeStyle")))).Contains("TOTAL") = False And UCase(Trim(SessionState.Clean(dd("NodeStyle")))).Contains("SUM") = False Then
                            nde.DefaultCellStyle.ForeColor = Color.Blue
                        End If
                        If Trim(SessionState.Clean(dd("DCType"))) <> "" Then
                            If hashtblTreeNode(dd("DCType")) Is Nothing Then
                                hashtblTreeNode.Add(dd("DCType"), tgv_Taxonomy.FullIndexPath(nde))
                            End If
                        End If
                    Catch ex As Exception
                    End Try
                    ' For each DtsSaveData table, rows for Tag(0) with ValueType DefaultDateFormat
                    ' add into the previous cell, and rows with DefaultNumberFormat add into the
                    ' next cell. With HourFilter 0 and HTM values 1500 then 2500, the cell goes ""
                    ' → "1,500" → "4,000", with commas stripped before each add. The per-table
                    ' totals then add into SumPrevious and SumCurrent.
                    Try
                        Dim StartCol As Integer = 1
                        Dim HasValue As Boolean = False
                        Dim SumPrevious As Double = 0
                        Dim SumCurrent As Double = 0
                        If nde.DefaultCellStyle.ForeColor = Color.Blue Then
                            For Each DTs As DataTable In DtsSaveData.Tables
                                StartCol = StartCol + 1
                                nde.Cells(StartCol).Value = ""
                                ' ValueType is appended unquoted, so the setting must be text that
                                ' the Select filter reads as a number or expression.
                                For Each rowPrev As DataRow In DTs.Select("Label_Code = '" & SessionState.ToStr(nde.Tag(0)) & "' AND ValueType = " & AppSettings.DefaultDateFormat)
                                    HasValue = True
                                    ' The cell itself is the running total, so each step parses
                                    ' the formatted text. With a nonzero HourFilter the next row
                                    ' adds to the two-decimal text, so 12.3456 carries on as
                                    ' 12.35.
                                    nde.Cells(StartCol).Value = Val(CommaCodeRemove(nde.Cells(StartCol).Value)) + Val(rowPrev("HTM"))
                                    nde.Cells(StartCol).Value = ChangeNumber_(CStr(nde.Cells(StartCol).Value))
                                    nde.Cells(StartCol).Style.Alignment = DataGridViewContentAlignment.MiddleRight
                                Next
                                SumPrevious += Val(GetLableIniti(SessionState.Clean(nde.Cells(StartCol).Value)))
                                StartCol = StartCol + 1
                                nde.Cells(StartCol).Value = ""
                                For Each rowCur As DataRow In DTs.Select("Label_Code = '" & SessionState.ToStr(nde.Tag(0)) & "' AND ValueType = " & AppSettings.DefaultNumberFormat)
                                    HasValue = True
                                    nde.Cells(StartCol).Value = Val(CommaCodeRemove(nde.Cells(StartCol).Value)) + Val(rowCur("HTM"))
                                    nde.Cells(StartCol).Value = ChangeNumber_(CStr(nde.Cells(StartCol).Value))
                                    nde.Cells(StartCol).Style.Alignment = DataGridViewContentAlignment.MiddleRight
                                Next
                                SumCurrent += Val(GetLableIniti(SessionState.Clean(nde.Cells(StartCol).Value)))
                            Next
                            ' The sums are written only if at least one row matched in some table.
                            ' Otherwise those two cells keep whatever they held.
                            If HasValue Then
                                StartCol = StartCol + 1
                                ' The sum is shown with no decimals: 12.35 + 0.4 = 12.75 displays
                                ' as "13".
                                nde.Cells(StartCol).Value = Format(SumPrevious, "#,##0")
                                nde.Cells(StartCol).Style.Alignment = DataGridViewContentAlignment.MiddleRight
                                StartCol = StartCol + 1
                                nde.Cells(StartCol).Value = Format(SumCurrent, "#,##0")
                                nde.Cells(StartCol).Style.Alignment = DataGridViewContentAlignment.MiddleRight
                            End If
                        End If
                    Catch ex As Exception
                    End Try
                    ' Runs for every node, blue or not, after its description is set.
                    Find_value_Of_Column(nde)
                    ' The child's own Tag(1) becomes the next C_ValueName, which is how "/" and
                    ' "=" pass down. Level stays as given and StartLevel becomes 8.
                    LoadNodes(nde, CInt(dd("Value")), dttable, SessionState.Clean(nde.Tag(1)), Level, row_Index_Hasstelement, to_fill, abilityAdd)
                Catch ex As Exception
                End Try
            Next
        End If
    End Sub

    ''' <summary>
    ''' Writes the first TblDesc Description whose Label_Value equals Tag(0) into column 1. With no
    ''' match it writes an empty string, so column 1 is always set.
    ''' </summary>
    Private Sub SetNodeDescription(ByRef node As TreeGridNode)
        Dim DtDesc As DataTable = DstParent.Tables("TblDesc")
        Dim rowdesc() As DataRow = DtDesc.Select("Label_Value = '" & SessionState.ToStr(node.Tag(0)) & "'")
        If rowdesc.Length > 0 Then
            node.Cells(1).Value = SessionState.Clean(rowdesc(0)("Description"))
            Exit Sub
        End If
        node.Cells(1).Value = ""
    End Sub

    ''' <summary>
    ''' Builds the subtree of one unit. While rows point at indexnode through Level_0, it makes a
    ''' node for each and recurses, logging repeated Values to Childs. At a leaf whose Tag(1) is
    ''' "=", it instead takes each first-order row of ConsUnit UnitCode, ordered by OrderNo. It then
    ''' grafts that row's Level_1 children through the Integer LoadNodes at Level 1, which may fall
    ''' back to LastLevel. Other leaves stay empty.
    ''' </summary>
    Private Sub LoadUnitNodes(ByVal node As TreeGridNode, ByVal indexnode As Integer, ByVal dttable As DataTable, ByVal UnitCode As Integer, Optional ByVal Level As Integer = 0, Optional ByVal to_fill As String = "", Optional ByVal abilityAdd As String = "")
        If dttable.Select("Level_0 = " & CStr(indexnode)).Length > 0 Then
            Dim RowChild() As DataRow = dttable.Select("Level_0 = " & CStr(indexnode))
            For Each dd As DataRow In RowChild
                Try
                    Dim added As TreeGridNode = node.Nodes.Add(dd("NameTitle"))
                    Dim nde As TreeGridNode = node.Nodes(node.Nodes.Count - 1)
                    nde.Tag = New ArrayList
                    nde.Tag.Add(dd("Value"))
                    Dim LevaNodeName As String = tgv_Taxonomy.FullPath(nde, "")
                    If DstParent.Tables("TblLabel").Select("LevelLastName = '" & SessionState.ToStr(LevaNodeName) & "'").Length > 0 Then
                        Dim dds As DataRow = DstParent.Tables("TblLabel").Select("LevelLastName = '" & SessionState.ToStr(LevaNodeName) & "'")(0)
                        ' Here the sign comes from the row's own LevelLastName, and Tag(7) holds
                        ' that name, unlike in the Integer LoadNodes.
                        If UCase(Trim(SessionState.Clean(dd("LevelLastName")))) = "ETT-OPI_STKHETR" Then
                            nde.Tag.Add("=")
                        ElseIf UCase(Trim(SessionState.Clean(dd("LevelLastName")))) = "ETT-OPI_STKHETR-SHARE" Then
                            nde.Tag.Add("/")
                        Else
                            nde.Tag.Add(dd("LevelLastName"))
                        End If
                        nde.Tag.Add(Val(SessionState.Clean(dds("Value_"))))
                        nde.Tag.Add(Val(SessionState.Clean(dds("Value_1"))))
                        nde.Tag.Add(LevaNodeName)
                        nde.Tag.Add(dd("DeepLevel"))
                        nde.Tag.Add(dd("OrderT"))
                        nde.Tag.Add(dd("LevelLastName"))
                        nde.Tag.Add(Val(SessionState.Clean(dds("LevelType"))))
                    Else
                        If UCase(Trim(SessionState.Clean(dd("LevelLastName")))) = "ETT-OPI_STKHETR" Then
                            nde.Tag.Add("=")
                        ElseIf UCase(Trim(SessionState.Clean(dd("LevelLastName")))) = "ETT-OPI_STKHETR-SHARE" Then
                            nde.Tag.Add("/")
                        Else
                            nde.Tag.Add(dd("LevelLastName"))
                        End If
                        nde.Tag.Add(0)
                        nde.Tag.Add(0)
                        nde.Tag.Add(LevaNodeName)
                        nde.Tag.Add(dd("DeepLevel"))
                        nde.Tag.Add(dd("OrderT"))
                        nde.Tag.Add(dd("LevelLastName"))
                        nde.Tag.Add(0)
                    End If
                    SetNodeDescription(nde)
                    If hashnode(CStr(nde.Tag(0))) Is Nothing Then
                        hashnode.Add(CStr(nde.Tag(0)), tgv_Taxonomy.FullIndexPath(nde))
                    End If
                    If hashtblTreeNode(dd("Value")) Is Nothing Then
                        hashtblTreeNode.Add(dd("Value"), tgv_Taxonomy.FullIndexPath(nde))
                    Else
                        ' The repeated row still gets its node; only the index keeps the first
                        ' path.
                        Childs.Append(dd("Value") & " | " & dd("NameTitle") & " | " & nde.Parent.Cells(0).Value & vbCrLf)
                    End If
                    Try
                        nde.Cells(0).Value = dd("NameTitle")
                        If UCase(Trim(SessionState.Clean(dd("NodeStyle")))).Contains("TOTAL") = False And UCase(Trim(SessionState.Clean(dd("NodeStyle")))).Contains("SUM") = False Then
                            nde.DefaultCellStyle.ForeColor = Color.Blue
                        End If
                        If Trim(SessionState.Clean(dd("DCType"))) <> "" Then
                            If hashtblTreeNode(dd("DCType")) Is Nothing Then
                                hashtblTreeNode.Add(dd("DCType"), tgv_Taxonomy.FullIndexPath(nde))
                            End If
                        End If
                    Catch ex As Exception
                    End Try
                    Try
                        Dim StartCol As Integer = 1
                        Dim HasValue As Boolean = False
                        Dim SumPrevious As Double = 0
                        Dim SumCurrent As Double = 0
                        ' Same amount fill as in the Integer LoadNodes: only blue nodes, with the
                        ' per-table cells summed into the two columns after the last pair.
                        If nde.DefaultCellStyle.ForeColor = Color.Blue Then
                            For Each DTs As DataTable In DtsSaveData.Tables
                                StartCol = StartCol + 1
                                nde.Cells(StartCol).Value = ""
                                For Each rowPrev As DataRow In DTs.Select("Label_Code = '" & SessionState.ToStr(nde.Tag(0)) & "' AND ValueType = " & AppSettings.DefaultDateFormat)
                                    HasValue = True
                                    nde.Cells(StartCol).Value = Val(CommaCodeRemove(nde.Cells(StartCol).Value)) + Val(rowPrev("HTM"))
                                    nde.Cells(StartCol).Value = ChangeNumber_(CStr(nde.Cells(StartCol).Value))
                                    nde.Cells(StartCol).Style.Alignment = DataGridViewContentAlignment.MiddleRight
                                Next
                                SumPrevious += Val(GetLableIniti(SessionState.Clean(nde.Cells(StartCol).Value)))
                                StartCol = StartCol + 1
                                nde.Cells(StartCol).Value = ""
                                For Each rowCur As DataRow In DTs.Select("Label_Code = '" & SessionState.ToStr(nde.Tag(0)) & "' AND ValueType = " & AppSettings.DefaultNumberFormat)
                                    HasValue = True
                                    nde.Cells(StartCol).Value = Val(CommaCodeRemove(nde.Cells(StartCol).Value)) + Val(rowCur("HTM"))
                                    nde.Cells(StartCol).Value = ChangeNumber_(CStr(nde.Cells(StartCol).Value))
                                    nde.Cells(StartCol).Style.Alignment = DataGridViewContentAlignment.MiddleRight
                                Next
                                SumCurrent += Val(GetLableIniti(SessionState.Clean(nde.Cells(StartCol).Value)))
                            Next
                            If HasValue Then
                                StartCol = StartCol + 1
                                nde.Cells(StartCol).Value = Format(SumPrevious, "#,##0")
                                nde.Cells(StartCol).Style.Alignment = DataGridViewContentAlignment.MiddleRight
                                StartCol = StartCol + 1
                                nde.Cells(StartCol).Value = Format(SumCurrent, "#,##0")
                                nde.Cells(StartCol).Style.Alignment = DataGridViewContentAlignment.MiddleRight
                            End If
                        End If
                    Catch ex As Exception
                    End Try
                    Find_value_Of_Column(nde)
                    ' The 8 passed as Level becomes the StartLevel of any Level 1 call made at the
                    ' leaves below.
                    LoadUnitNodes(nde, CInt(dd("Value")), dttable, UnitCode, row_Index_Hasstelement, to_fill, abilityAdd)
                Catch ex As Exception
                End Try
            Next
            Exit Sub
        End If
        ' Reached only when no row points at indexnode, that is, at a leaf.
        If SessionState.Clean(node.Tag(1)) = "=" Then
            ' LEN(OrderT) = 1 keeps only first-order unit rows, and OrderNo sets the order in
            ' which their children are attached.
            Dim UnitRows() As DataRow = dttable.Select("ConsUnit = '" & CStr(UnitCode) & "' AND LEN(OrderT) = 1", "OrderNo")
            For Each UnitRow As DataRow In UnitRows
                ParenNode_Details = New ArrayList
                Dim ParentRows() As DataRow = dttable.Select(CStr("Level_1 = " & UnitRow("Value")), "OrderNo")
                For Each ParentRow As DataRow In ParentRows
                    Dim pos As Integer = ParenNode_Details.Add(ParentRow("Value"))
                Next
                ' For Each converts each stored Value to Integer. A non-numeric Value throws out
                ' of this method to the caller's catch.
                For Each ParentCode As Integer In ParenNode_Details
                    ' Each call adds to node. After the first call node has children, so the
                    ' Integer LoadNodes grafts the next code's rows under every current leaf
                    ' rather than beside them.
                    LoadNodes(node, ParentCode, dttable, SessionState.Clean(node.Tag(1)), 1, Level, CStr(node.Cells(1).Value), abilityAdd)
                Next
                If node.HasChildren Then
                    node.DefaultCellStyle.ForeColor = Color.Blue
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' A plain recursive build: every row with Level_0 = indexnode becomes a child, and its
    ''' children follow the same way. There is no single-row skip and no leaf handling. Tag,
    ''' description, index and amounts are filled as in LoadUnitNodes, and Level, to_fill and
    ''' abilityAdd are only passed down.
    ''' </summary>
    Private Sub LoadLastNodes(ByVal node As TreeGridNode, ByVal indexnode As Integer, ByVal dttable As DataTable, Optional ByVal Level As Integer = 0, Optional ByVal to_fill As String = "", Optional ByVal abilityAdd As String = "")
        If dttable.Select("Level_0 = " & CStr(indexnode)).Length > 0 Then
            Dim RowChild() As DataRow = dttable.Select("Level_0 = " & CStr(indexnode))
            For Each dd As DataRow In RowChild
                Try
                    Dim added As TreeGridNode = node.Nodes.Add(dd("NameTitle"))
                    Dim nde As TreeGridNode = node.Nodes(node.Nodes.Count - 1)
                    nde.Tag = New ArrayList
                    nde.Tag.Add(dd("Value"))
                    Dim LevaNodeName As String = tgv_Taxonomy.FullPath(nde, "")
                    If DstParent.Tables("TblLabel").Select("LevelLastName = '" & SessionState.ToStr(LevaNodeName) & "'").Length > 0 Then
                        Dim dds As DataRow = DstParent.Tables("TblLabel").Select("LevelLastName = '" & SessionState.ToStr(LevaNodeName) & "'")(0)
                        If UCase(Trim(SessionState.Clean(dd("LevelLastName")))) = "ETT-OPI_STKHETR" Then
                            nde.Tag.Add("=")
                        ElseIf UCase(Trim(SessionState.Clean(dd("LevelLastName")))) = "ETT-OPI_STKHETR-SHARE" Then
                            nde.Tag.Add("/")
                        Else
                            nde.Tag.Add(dd("LevelLastName"))
                        End If
                        nde.Tag.Add(Val(SessionState.Clean(dds("Value_"))))
                        nde.Tag.Add(Val(SessionState.Clean(dds("Value_1"))))
                        nde.Tag.Add(LevaNodeName)
                        nde.Tag.Add(dd("DeepLevel"))
                        nde.Tag.Add(dd("OrderT"))
                        nde.Tag.Add(dd("LevelLastName"))
                        nde.Tag.Add(Val(SessionState.Clean(dds("LevelType"))))
                    Else
                        If UCase(Trim(SessionState.Clean(dd("LevelLastName")))) = "ETT-OPI_STKHETR" Then
                            nde.Tag.Add("=")
                        ElseIf UCase(Trim(SessionState.Clean(dd("LevelLastName")))) = "ETT-OPI_STKHETR-SHARE" Then
                            nde.Tag.Add("/")
                        Else
                            nde.Tag.Add(dd("LevelLastName"))
                        End If
                        nde.Tag.Add(0)
                        nde.Tag.Add(0)
                        nde.Tag.Add(LevaNodeName)
                        nde.Tag.Add(dd("DeepLevel"))
                        nde.Tag.Add(dd("OrderT"))
                        nde.Tag.Add(dd("LevelLastName"))
                        nde.Tag.Add(0)
                    End If
                    SetNodeDescription(nde)
                    If hashnode(CStr(nde.Tag(0))) Is Nothing Then
                        hashnode.Add(CStr(nde.Tag(0)), tgv_Taxonomy.FullIndexPath(nde))
                    End If
                    If hashtblTreeNode(dd("Value")) Is Nothing Then
                        hashtblTreeNode.Add(dd("Value"), tgv_Taxonomy.FullIndexPath(nde))
                    Else
                        ' Repeats found while building the LastLevel subtree go into the same
                        ' per-root log.
                        Childs.Append(dd("Value") & " | " & dd("NameTitle") & " | " & nde.Parent.Cells(0).Value & vbCrLf)
                    End If
                    Try
                        nde.Cells(0).Value = dd("NameTitle")
                        If UCase(Trim(SessionState.Clean(dd("NodeStyle")))).Contains("TOTAL") = False And UCase(Trim(SessionState.Clean(dd("NodeStyle")))).Contains("SUM") = False Then
                            nde.DefaultCellStyle.ForeColor = Color.Blue
                        End If
                        If Trim(SessionState.Clean(dd("DCType"))) <> "" Then
                            If hashtblTreeNode(dd("DCType")) Is Nothing Then
                                hashtblTreeNode.Add(dd("DCType"), tgv_Taxonomy.FullIndexPath(nde))
                            End If
                        End If
                    Catch ex As Exception
                    End Try
                    Try
                        Dim StartCol As Integer = 1
                        Dim HasValue As Boolean = False
                        Dim SumPrevious As Double = 0
                        Dim SumCurrent As Double = 0
                        ' Same amount fill as in the other builders, keyed by Tag(0) and the two
                        ' ValueType settings.
                        If nde.DefaultCellStyle.ForeColor = Color.Blue Then
                            For Each DTs As DataTable In DtsSaveData.Tables
                                StartCol = StartCol + 1
                                nde.Cells(StartCol).Value = ""
                                For Each rowPrev As DataRow In DTs.Select("Label_Code = '" & SessionState.ToStr(nde.Tag(0)) & "' AND ValueType = " & AppSettings.DefaultDateFormat)
                                    HasValue = True
                                    nde.Cells(StartCol).Value = Val(CommaCodeRemove(nde.Cells(StartCol).Value)) + Val(rowPrev("HTM"))
                                    nde.Cells(StartCol).Value = ChangeNumber_(CStr(nde.Cells(StartCol).Value))
                                    nde.Cells(StartCol).Style.Alignment = DataGridViewContentAlignment.MiddleRight
                                Next
                                SumPrevious += Val(GetLableIniti(SessionState.Clean(nde.Cells(StartCol).Value)))
                                StartCol = StartCol + 1
                                nde.Cells(StartCol).Value = ""
                                For Each rowCur As DataRow In DTs.Select("Label_Code = '" & SessionState.ToStr(nde.Tag(0)) & "' AND ValueType = " & AppSettings.DefaultNumberFormat)
                                    HasValue = True
                                    nde.Cells(StartCol).Value = Val(CommaCodeRemove(nde.Cells(StartCol).Value)) + Val(rowCur("HTM"))
                                    nde.Cells(StartCol).Value = ChangeNumber_(CStr(nde.Cells(StartCol).Value))
                                    nde.Cells(StartCol).Style.Alignment = DataGridViewContentAlignment.MiddleRight
                                Next
                                SumCurrent += Val(GetLableIniti(SessionState.Clean(nde.Cells(StartCol).Value)))
                            Next
                            If HasValue Then
                                StartCol = StartCol + 1
                                nde.Cells(StartCol).Value = Format(SumPrevious, "#,##0")
                                nde.Cells(StartCol).Style.Alignment = DataGridViewContentAlignment.MiddleRight
                                StartCol = StartCol + 1
                                nde.Cells(StartCol).Value = Format(SumCurrent, "#,##0")
                                nde.Cells(StartCol).Style.Alignment = DataGridViewContentAlignment.MiddleRight
                            End If
                        End If
                    Catch ex As Exception
                    End Try
                    Find_value_Of_Column(nde)
                    LoadLastNodes(nde, CInt(dd("Value")), dttable, row_Index_Hasstelement, to_fill, abilityAdd)
                Catch ex As Exception
                End Try
            Next
        End If
    End Sub

    ''' <summary>
    ''' The main builder adds the children of rowchidParent under node and recurses through them.
    ''' Children are the rows whose Level_0, or the named C_ValueName column, equals the parent's
    ''' Value, ordered by OrderNo. A parent whose TypeNode contains CONS is handled on its own.
    ''' LevelType 1 grafts unit trees through the Integer LoadNodes, LevelType 2 builds unit nodes
    ''' through LoadUnitNodes, and both skip the ordinary children. Any other LevelType falls
    ''' through to the ordinary loop, and any exception ends the whole call quietly.
    ''' </summary>
    Private Sub LoadNodes(ByVal rowchidParent As DataRow, ByVal node As TreeGridNode, ByVal dttable As DataTable, Optional ByVal C_ValueName As String = "", Optional ByVal Level As Integer = 0)
        Try
            Dim cmpTitle As Integer = String.Compare(UCase(CStr(rowchidParent("NameTitle"))), UCase("ROOT"), False)
            Dim RowChild() As DataRow
            If C_ValueName = "" Then
                RowChild = dttable.Select(CStr("Level_0 = " & rowchidParent("Value")), "OrderNo")
            Else
                ' The brackets let a column name such as Level_1 be used as given. The Value is
                ' inserted unquoted, so it is compared as a number.
                RowChild = dttable.Select(CStr(("[" & C_ValueName & "] = ") & rowchidParent("Value")), "OrderNo")
            End If
            If UCase(SessionState.Clean(rowchidParent("TypeNode"))).Contains(UCase("CONS")) Then
                lastnode_ = True
                If Val(SessionState.Clean(rowchidParent("LevelType"))) = 1 Then
                    Try
                        ' LastLevel becomes the Value of the first first-order row under this
                        ' row's ParentValue, by OrderNo. With no such row the indexing throws, the
                        ' catch keeps the old LastLevel, and the unit loop still runs.
                        LastLevel = CInt(dttable.Select(CStr("Level_0 = " & rowchidParent("ParentValue") & " AND LEN(OrderT) = 1"), "OrderNo")(0)("Value"))
                    Catch ex As Exception
                    End Try
                    ' Every row of this unit is used here, not only the first-order ones as in
                    ' LoadUnitNodes, and each row's Level_1 children are grafted on.
                    Dim UnitRows() As DataRow = dttable.Select(CStr("ConsUnit = '" & rowchidParent("CUnitCode") & "'"), "OrderNo")
                    For Each UnitRow As DataRow In UnitRows
                        ParenNode_Details = New ArrayList
                        Dim ParentRows() As DataRow = dttable.Select(CStr("Level_1 = " & UnitRow("Value")), "OrderNo")
                        For Each ParentRow As DataRow In ParentRows
                            Dim pos As Integer = ParenNode_Details.Add(ParentRow("Value"))
                        Next
                        For Each ParentCode As Integer In ParenNode_Details
                            ' C_ValueName is this node's Tag(1), Level 1 turns on the LastLevel
                            ' fallback, and abilityAdd carries the CONS row's title. This call's
                            ' Level, 0 for roots and 8 deeper, goes on as StartLevel.
                            LoadNodes(node, ParentCode, dttable, SessionState.Clean(node.Tag(1)), 1, Level, "", CStr(rowchidParent("NameTitle")))
                        Next
                        If node.HasChildren Then
                            node.DefaultCellStyle.ForeColor = Color.Blue
                        End If
                    Next
                    lastnode_ = False
                    ' Exit Try leaves the outer Try, so the ordinary RowChild loop after End If is
                    ' skipped for this parent.
                    Exit Try
                End If
                If Val(SessionState.Clean(rowchidParent("LevelType"))) = 2 Then
                    ' Every first-order row under ParentValue is a unit row. Its CUnitCode selects
                    ' the rows that become direct children of node, and its CUnit becomes the
                    ' UnitCode for LoadUnitNodes.
                    Dim ConsRows() As DataRow = dttable.Select(CStr("Level_0 = " & rowchidParent("ParentValue") & " AND LEN(OrderT) = 1"), "OrderNo")
                    For Each ConsRow As DataRow In ConsRows
                        ' CInt throws on an empty CUnit. This branch has no per-row Try, so the
                        ' outer catch ends the whole call and the remaining unit rows are skipped.
                        Dim UnitCode As Integer = CInt(ConsRow("CUnit"))
                        Dim ChildRows() As DataRow = dttable.Select(CStr("ConsUnit = '" & ConsRow("CUnitCode") & "'"), "OrderNo")
                        For Each dd As DataRow In ChildRows
                            Dim added As TreeGridNode = node.Nodes.Add(dd("NameTitle"))
                            Dim nde As TreeGridNode = node.Nodes(node.Nodes.Count - 1)
                            nde.Tag = New ArrayList
                            nde.Tag.Add(dd("Value"))
                            Dim LevaNodeName As String = tgv_Taxonomy.FullPath(nde, "")
                            If DstParent.Tables("TblLabel").Select("LevelLastName = '" & SessionState.ToStr(LevaNodeName) & "'").Length > 0 Then
                                Dim dds As DataRow = DstParent.Tables("TblLabel").Select("LevelLastName = '" & SessionState.ToStr(LevaNodeName) & "'")(0)
                                If UCase(Trim(SessionState.Clean(dd("LevelLastName")))) = "ETT-OPI_STKHETR" Then
                                    nde.Tag.Add("=")
                                ElseIf UCase(Trim(SessionState.Clean(dd("LevelLastName")))) = "ETT-OPI_STKHETR-SHARE" Then
                                    nde.Tag.Add("/")
                                Else
                                    nde.Tag.Add(dd("LevelLastName"))
                                End If
                                nde.Tag.Add(Val(SessionState.Clean(dds("Value_"))))
                                nde.Tag.Add(Val(SessionState.Clean(dds("Value_1"))))
                                nde.Tag.Add(LevaNodeName)
                                nde.Tag.Add(dd("DeepLevel"))
                                nde.Tag.Add(dd("OrderT"))
                                nde.Tag.Add(dd("LevelLastName"))
                                nde.Tag.Add(Val(SessionState.Clean(dds("LevelType"))))
                            Else
                                If UCase(Trim(SessionState.Clean(dd("LevelLastName")))) = "ETT-OPI_STKHETR" Then
                                    nde.Tag.Add("=")
                                ElseIf UCase(Trim(SessionState.Clean(dd("LevelLastName")))) = "ETT-OPI_STKHETR-SHARE" Then
                                    nde.Tag.Add("/")
                                Else
                                    nde.Tag.Add(dd("LevelLastName"))
                                End If
                                nde.Tag.Add(0)
                                nde.Tag.Add(0)
                                nde.Tag.Add(LevaNodeName)
                                nde.Tag.Add(dd("DeepLevel"))
                                nde.Tag.Add(dd("OrderT"))
                                nde.Tag.Add(dd("LevelLastName"))
                                nde.Tag.Add(0)
                            End If
                            SetNodeDescription(nde)
                            If hashnode(CStr(nde.Tag(0))) Is Nothing Then
                                hashnode.Add(CStr(nde.Tag(0)), tgv_Taxonomy.FullIndexPath(nde))
                            End If
                            If hashtblTreeNode(CStr(dd("Value"))) Is Nothing Then
                                hashtblTreeNode.Add(CStr(dd("Value")), tgv_Taxonomy.FullIndexPath(nde))
                            Else
                                Childs.Append(dd("Value") & " | " & dd("NameTitle") & " | " & nde.Parent.Cells(0).Value & vbCrLf)
                            End If
                            Try
                                nde.Cells(0).Value = dd("NameTitle")
                                If UCase(Trim(SessionState.Clean(dd("NodeStyle")))).Contains("TOTAL") = False And UCase(Trim(SessionState.Clean(dd("NodeStyle")))).Contains("SUM") = False Then
                                    nde.DefaultCellStyle.ForeColor = Color.Blue
                                End If
                                If Trim(SessionState.Clean(dd("DCType"))) <> "" Then
                                    ' This Add has no existence check, so Hashtable.Add throws on
                                    ' a DCType already stored. The catch absorbs it, and because
                                    ' the colour is set first, the amounts below are still filled.
                                    hashtblTreeNode.Add(dd("DCType"), tgv_Taxonomy.FullIndexPath(nde))
                                End If
                            Catch ex As Exception
                            End Try
                            Try
                                Dim StartCol As Integer = 1
                                Dim HasValue As Boolean = False
                                Dim SumPrevious As Double = 0
                                Dim SumCurrent As Double = 0
                                If nde.DefaultCellStyle.ForeColor = Color.Blue Then
                                    For Each DTs As DataTable In DtsSaveData.Tables
                                        StartCol = StartCol + 1
                                        nde.Cells(StartCol).Value = ""
                                        For Each rowPrev As DataRow In DTs.Select("Label_Code = '" & SessionState.ToStr(nde.Tag(0)) & "' AND ValueType = " & AppSettings.DefaultDateFormat)
                                            HasValue = True
                                            nde.Cells(StartCol).Value = Val(CommaCodeRemove(nde.Cells(StartCol).Value)) + Val(rowPrev("HTM"))
                                            nde.Cells(StartCol).Value = ChangeNumber_(CStr(nde.Cells(StartCol).Value))
                                            nde.Cells(StartCol).Style.Alignment = DataGridViewContentAlignment.MiddleRight
                                        Next
                                        SumPrevious += Val(GetLableIniti(SessionState.Clean(nde.Cells(StartCol).Value)))
                                        StartCol = StartCol + 1
                                        nde.Cells(StartCol).Value = ""
                                        For Each rowCur As DataRow In DTs.Select("Label_Code = '" & SessionState.ToStr(nde.Tag(0)) & "' AND ValueType = " & AppSettings.DefaultNumberFormat)
                                            HasValue = True
                                            nde.Cells(StartCol).Value = Val(CommaCodeRemove(nde.Cells(StartCol).Value)) + Val(rowCur("HTM"))
                                            nde.Cells(StartCol).Value = ChangeNumber_(CStr(nde.Cells(StartCol).Value))
                                            nde.Cells(StartCol).Style.Alignment = DataGridViewContentAlignment.MiddleRight
                                        Next
                                        SumCurrent += Val(GetLableIniti(SessionState.Clean(nde.Cells(StartCol).Value)))
                                    Next
                                    If HasValue Then
                                        StartCol = StartCol + 1
                                        nde.Cells(StartCol).Value = Format(SumPrevious, "#,##0")
                                        nde.Cells(StartCol).Style.Alignment = DataGridViewContentAlignment.MiddleRight
                                        StartCol = StartCol + 1
                                        nde.Cells(StartCol).Value = Format(SumCurrent, "#,##0")
                                        nde.Cells(StartCol).Style.Alignment = DataGridViewContentAlignment.MiddleRight
                                    End If
                                End If
                            Catch ex As Exception
                            End Try
                            Find_value_Of_Column(nde)
                            ' The UnitCode passed down is the numeric CUnit, while this node's
                            ' rows were chosen by CUnitCode. LoadUnitNodes matches UnitCode
                            ' against ConsUnit at the leaves.
                            LoadUnitNodes(nde, CInt(dd("Value")), dttable, UnitCode, row_Index_Hasstelement, "", CStr(rowchidParent("NameTitle")))
                        Next
                    Next
                    lastnode_ = False
                    Exit Try
                End If
                ' Any other LevelType clears the flag and builds the ordinary children below.
                lastnode_ = False
            End If
            For Each cmd As DataRow In RowChild
                Try
                    ' HIDDEN titles are skipped only while lastnode_ is False. It is a form field
                    ' that a CONS row sets True and clears again before its own build returns,
                    ' so later branches and roots still skip hidden rows.
                    If UCase(SessionState.Clean(cmd("NameTitle"))).Contains("HIDDEN") And lastnode_ = False Then
                        Continue For
                    End If
                    Dim added As TreeGridNode = node.Nodes.Add("")
                    Dim com As TreeGridNode = node.Nodes(node.Nodes.Count - 1)
                    Dim con As String = CStr(cmd("NameTitle"))
                    ' For CodeType ACC, the title keeps only the trimmed text after the first "-":
                    ' "1101 - Cash" shows "Cash". A title with no dash stays whole, because
                    ' IndexOf gives -1 and the cut starts at 0. DTBCLICK keeps this row's
                    ' NUMLevel.
                    If UCase(Trim(SessionState.Clean(cmd("CodeType")))) = "ACC" Then
                        DTBCLICK = CStr(cmd("NUMLevel"))
                        con = Trim(con.Substring(con.IndexOf("-") + 1))
                    End If
                    com.Cells(0).Value = con
                    com.Tag = New ArrayList
                    com.Tag.Add(cmd("Value"))
                    ' DCType, not the full path, is the TblLabel key for these nodes and becomes
                    ' Tag(4). CStr throws on a DBNull DCType, and the per-row catch then leaves a
                    ' titled node with only Value in Tag and no children.
                    Dim cxy As String = CStr(cmd("DCType"))
                    Try
                        com.Cells(0).Value = con
                        If DstParent.Tables("TblLabel").Select("LevelLastName = '" & SessionState.ToStr(cxy) & "'").Length > 0 Then
                            Dim dds As DataRow = DstParent.Tables("TblLabel").Select("LevelLastName = '" & SessionState.ToStr(cxy) & "'")(0)
                            If UCase(Trim(SessionState.Clean(cmd("LevelLastName")))) = "ETT-OPI_STKHETR" Then
                                com.Tag.Add("=")
                            ElseIf UCase(Trim(SessionState.Clean(cmd("LevelLastName")))) = "ETT-OPI_STKHETR-SHARE" Then
                                com.Tag.Add("/")
                            Else
                                com.Tag.Add(cmd("LevelLastName"))
                            End If
                            com.Tag.Add(Val(SessionState.Clean(dds("Value_"))))
                            com.Tag.Add(Val(SessionState.Clean(dds("Value_1"))))
                            com.Tag.Add(cxy)
                            ' Clean is applied to DeepLevel, OrderT and LevelLastName only when a
                            ' label row exists; the other branch stores the raw fields.
                            com.Tag.Add(SessionState.Clean(cmd("DeepLevel")))
                            com.Tag.Add(SessionState.Clean(cmd("OrderT")))
                            com.Tag.Add(SessionState.Clean(cmd("LevelLastName")))
                            com.Tag.Add(Val(SessionState.Clean(dds("LevelType"))))
                        Else
                            If UCase(Trim(SessionState.Clean(cmd("LevelLastName")))) = "ETT-OPI_STKHETR" Then
                                com.Tag.Add("=")
                            ElseIf UCase(Trim(SessionState.Clean(cmd("LevelLastName")))) = "ETT-OPI_STKHETR-SHARE" Then
                                com.Tag.Add("/")
                            Else
                                com.Tag.Add(cmd("LevelLastName"))
                            End If
                            com.Tag.Add(0)
                            com.Tag.Add(0)
                            com.Tag.Add(cxy)
                            com.Tag.Add(cmd("DeepLevel"))
                            com.Tag.Add(cmd("OrderT"))
                            com.Tag.Add(cmd("LevelLastName"))
                            com.Tag.Add(0)
                        End If
                        SetNodeDescription(com)
                        If hashnode(CStr(com.Tag(0))) Is Nothing Then
                            hashnode.Add(CStr(com.Tag(0)), tgv_Taxonomy.FullIndexPath(com))
                        End If
                        If hashtblTreeNode(CStr(cmd("Value"))) Is Nothing Then
                            hashtblTreeNode.Add(CStr(cmd("Value")), tgv_Taxonomy.FullIndexPath(com))
                        Else
                            ' The log line uses the title after any ACC shortening, with the
                            ' parent's shown title.
                            Childs.Append(cmd("Value") & " | " & con & " | " & com.Parent.Cells(0).Value & vbCrLf)
                        End If
                    Catch ex As Exception
                    End Try
                    Try
                        com.Cells(0).Value = con
                        If UCase(Trim(SessionState.Clean(cmd("NodeStyle")))).Contains("TOTAL") = False And UCase(Trim(SessionState.Clean(cmd("NodeStyle")))).Contains("SUM") = False Then
                            com.DefaultCellStyle.ForeColor = Color.Blue
                        End If
                        If Trim(SessionState.Clean(cmd("DCType"))) <> "" Then
                            ' The first node stored under a DCType keeps that key. Later Adds for
                            ' the same DCType throw into the catch, after the colour has been set.
                            hashtblTreeNode.Add(cmd("DCType"), tgv_Taxonomy.FullIndexPath(com))
                        End If
                    Catch ex As Exception
                    End Try
                    Dim cmpTotal As Integer = String.Compare(Trim(UCase(con)), "TOTAL", False)
                    Try
                        Dim StartCol As Integer = 1
                        Dim HasValue As Boolean = False
                        Dim SumPrevious As Double = 0
                        Dim SumCurrent As Double = 0
                        If com.DefaultCellStyle.ForeColor = Color.Blue Then
                            For Each DTs As DataTable In DtsSaveData.Tables
                                StartCol = StartCol + 1
                                com.Cells(StartCol).Value = ""
                                For Each rowPrev As DataRow In DTs.Select("Label_Code = '" & SessionState.ToStr(com.Tag(0)) & "' AND ValueType = " & AppSettings.DefaultDateFormat)
                                    HasValue = True
                                    com.Cells(StartCol).Value = Val(CommaCodeRemove(com.Cells(StartCol).Value)) + Val(rowPrev("HTM"))
                                    com.Cells(StartCol).Value = ChangeNumber_(CStr(com.Cells(StartCol).Value))
                                    com.Cells(StartCol).Style.Alignment = DataGridViewContentAlignment.MiddleRight
                                Next
                                SumPrevious += Val(GetLableIniti(SessionState.Clean(com.Cells(StartCol).Value)))
                                StartCol = StartCol + 1
                                com.Cells(StartCol).Value = ""
                                For Each rowCur As DataRow In DTs.Select("Label_Code = '" & SessionState.ToStr(com.Tag(0)) & "' AND ValueType = " & AppSettings.DefaultNumberFormat)
                                    HasValue = True
                                    com.Cells(StartCol).Value = Val(CommaCodeRemove(com.Cells(StartCol).Value)) + Val(rowCur("HTM"))
                                    com.Cells(StartCol).Value = ChangeNumber_(CStr(com.Cells(StartCol).Value))
                                    com.Cells(StartCol).Style.Alignment = DataGridViewContentAlignment.MiddleRight
                                Next
                                SumCurrent += Val(GetLableIniti(SessionState.Clean(com.Cells(StartCol).Value)))
                            Next
                            If HasValue Then
                                StartCol = StartCol + 1
                                com.Cells(StartCol).Value = Format(SumPrevious, "#,##0")
                                com.Cells(StartCol).Style.Alignment = DataGridViewContentAlignment.MiddleRight
                                StartCol = StartCol + 1
                                com.Cells(StartCol).Value = Format(SumCurrent, "#,##0")
                                com.Cells(StartCol).Style.Alignment = DataGridViewContentAlignment.MiddleRight
                            End If
                        End If
                    Catch ex As Exception
                    End Try
                    Find_value_Of_Column(com)
                    ' Children of ordinary rows are found through Level_0, since C_ValueName is
                    ' empty. The 8 passed as Level matters only if a child is itself a CONS row.
                    LoadNodes(cmd, com, dttable, "", row_Index_Hasstelement)
                Catch ex As Exception
                End Try
            Next
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Builds a label subtree. Children are the rows whose NumParent, or the named column, equals
    ''' the parent's NUMLevel and whose CCType matches, ordered by OrderNo. Tag holds only Value,
    ''' the sign or name, and NUMLevel, so Find_value_Of_Column is not applied. Amounts are matched
    ''' by the shown title and by Unit = DTBCLICK, so they depend on the last ACC row seen anywhere
    ''' in the build.
    ''' </summary>
    Private Sub LoadLabelNodes(ByVal rowchidParent As DataRow, ByVal node As TreeGridNode, ByVal dttable As DataTable, Optional ByVal C_ValueName As String = "")
        Dim RowChild() As DataRow
        If C_ValueName = "" Then
            RowChild = dttable.Select("NumParent = '" & CStr(rowchidParent("NUMLevel")) & "' AND CCType = '" & CStr(rowchidParent("CCType")) & "'", "OrderNo")
        Else
            RowChild = dttable.Select("[" & C_ValueName & "] = '" & CStr(rowchidParent("NUMLevel")) & "' AND CCType = '" & CStr(rowchidParent("CCType")) & "'", "OrderNo")
        End If
        For Each dd As DataRow In RowChild
            Try
                Dim added As TreeGridNode = node.Nodes.Add("")
                Dim nde As TreeGridNode = node.Nodes(node.Nodes.Count - 1)
                Dim title As String = Trim(CStr(dd("NameTitle")))
                nde.Tag = New ArrayList
                nde.Tag.Add(dd("Value"))
                If UCase(Trim(SessionState.Clean(dd("LevelLastName")))) = "ETT-OPI_STKHETR" Then
                    nde.Tag.Add("=")
                ElseIf UCase(Trim(SessionState.Clean(dd("LevelLastName")))) = "ETT-OPI_STKHETR-SHARE" Then
                    nde.Tag.Add("/")
                Else
                    nde.Tag.Add(dd("LevelLastName"))
                End If
                If UCase(Trim(SessionState.Clean(dd("CodeType")))) = "ACC" Then
                    DTBCLICK = CStr(dd("NUMLevel"))
                    title = Trim(title.Substring(title.IndexOf("-") + 1))
                End If
                nde.Tag.Add(dd("NUMLevel"))
                Try
                    nde.Cells(0).Value = title
                    ' Only TOTAL leaves the colour unset here, so SUM rows still get amounts.
                    If Not UCase(Trim(SessionState.Clean(dd("NodeStyle")))).Contains("TOTAL") Then
                        nde.DefaultCellStyle.ForeColor = Color.Blue
                    End If
                    If Trim(SessionState.Clean(dd("DCType"))) <> "" Then
                        hashtblTreeNode.Add(dd("DCType"), tgv_Taxonomy.FullIndexPath(nde))
                    End If
                Catch ex As Exception
                End Try
                Try
                    Dim StartCol As Integer = 1
                    Dim HasValue As Boolean = False
                    Dim SumPrevious As Double = 0
                    Dim SumCurrent As Double = 0
                    If nde.DefaultCellStyle.ForeColor = Color.Blue Then
                        For Each DTs As DataTable In DtsSaveData.Tables
                            StartCol = StartCol + 1
                            nde.Cells(StartCol).Value = ""
                            For Each rowPrev As DataRow In DTs.Select("Label_Code = '" & SessionState.ToStr(title) & "' AND Unit = '" & SessionState.ToStr(DTBCLICK) & "' AND ValueType = " & AppSettings.DefaultDateFormat)
                                HasValue = True
                                nde.Cells(StartCol).Value = Val(CommaCodeRemove(nde.Cells(StartCol).Value)) + Val(rowPrev("HTM"))
                                nde.Cells(StartCol).Value = ChangeNumber_(CStr(nde.Cells(StartCol).Value))
                                nde.Cells(StartCol).Style.Alignment = DataGridViewContentAlignment.MiddleRight
                            Next
                            SumPrevious += Val(GetLableIniti(SessionState.Clean(nde.Cells(StartCol).Value)))
                            StartCol = StartCol + 1
                            nde.Cells(StartCol).Value = ""
                            For Each rowCur As DataRow In DTs.Select("Label_Code = '" & SessionState.ToStr(title) & "' AND Unit = '" & SessionState.ToStr(DTBCLICK) & "' AND ValueType = " & AppSettings.DefaultNumberFormat)
                                HasValue = True
                                nde.Cells(StartCol).Value = Val(CommaCodeRemove(nde.Cells(StartCol).Value)) + Val(rowCur("HTM"))
                                nde.Cells(StartCol).Value = ChangeNumber_(CStr(nde.Cells(StartCol).Value))
                                nde.Cells(StartCol).Style.Alignment = DataGridViewContentAlignment.MiddleRight
                            Next
                            SumCurrent += Val(GetLableIniti(SessionState.Clean(nde.Cells(StartCol).Value)))
                        Next
                        If HasValue Then
                            StartCol = StartCol + 1
                            nde.Cells(StartCol).Value = Format(SumPrevious, "#,##0")
                            nde.Cells(StartCol).Style.Alignment = DataGridViewContentAlignment.MiddleRight
                            StartCol = StartCol + 1
                            nde.Cells(StartCol).Value = Format(SumCurrent, "#,##0")
                            nde.Cells(StartCol).Style.Alignment = DataGridViewContentAlignment.MiddleRight
                        End If
                    End If
                Catch ex As Exception
                End Try
                ' Each level must match its parent's CCType, so every node in this subtree shares
                ' the root's CCType.
                LoadLabelNodes(dd, nde, dttable, "")
            Catch ex As Exception
            End Try
        Next
    End Sub

    ''' <summary>
    ''' Fetches DstParent through a new RemoteServer connection built from AppSettings values and
    ''' the startup path. Any failure shows its message and leaves DstParent as it was, which
    ''' sendOption checks before building.
    ''' </summary>
    Private Sub LoadToPrintSetting()
        Try
            ConnFormReg = New RemoteClass.RemoteServer
            ConnFormReg.InitialiseConn(AppSettings.ReportSubtitle, AppSettings.ReportFileName & AppSettings.InputFile, Application.StartupPath, 0)
            DstParent = ConnFormReg.GetConsolData(AppSettings.ReportSubtitle, AppSettings.LastMessage)
            ' A non-empty LastMessage after the call is shown, but the build still goes ahead if
            ' TblTree came back.
            If AppSettings.LastMessage <> "" Then MessageBox.Show(AppSettings.LastMessage)
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    Private Sub tgv_Taxonomy_CellMouseClick(ByVal sender As Object, ByVal e As DataGridViewCellMouseEventArgs) Handles tgv_Taxonomy.CellMouseClick
    End Sub

    ''' <summary>
    ''' Expands the node and then each descendant, depth first. The recursion is as deep as the
    ''' tree.
    ''' </summary>
    Private Sub ExpandAnode(ByVal node As TreeGridNode)
        Dim nres As Boolean = node.Expand()

        For Each nd As TreeGridNode In node.Nodes
            ExpandAnode(nd)
        Next

    End Sub

    Private Sub ExpandAllToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ExpandAllToolStripMenuItem.Click
        ' The cursor is saved first so that Finally can put it back however ExpandAnode ends.
        Dim ocurr As Object = Cursor
        Try
            Cursor = Cursors.WaitCursor
            ' If CurrentNode is Nothing the call throws, the catch ends the handler, and the
            ' Finally block restores the cursor.
            ExpandAnode(tgv_Taxonomy.CurrentNode)
        Catch ex As Exception
        Finally
            Cursor = ocurr
        End Try

    End Sub

    ''' <summary>
    ''' Opens the detail dialog for an amount cell. Only the per-table columns carry a Tag, and the
    ''' table of that name is copied from both DtsSaveData and DtsSave_Voucher, because a DataTable
    ''' can belong to only one DataSet. Both copies carry the same name, and one DataSet cannot hold
    ''' two tables with equal names, so each is renamed first. A missing table makes Copy throw, and
    ''' nothing opens.
    ''' </summary>
    Private Sub tgv_Taxonomy_CellMouseDoubleClick(ByVal sender As Object, ByVal e As DataGridViewCellMouseEventArgs) Handles tgv_Taxonomy.CellMouseDoubleClick
        If Trim(SessionState.Clean(tgv_Taxonomy.Columns(e.ColumnIndex).Tag)) <> "" Then
            Try
                Dim ds As DataSet = New DataSet
                Dim dt As DataTable = DtsSaveData.Tables(Trim(SessionState.Clean(tgv_Taxonomy.Columns(e.ColumnIndex).Tag))).Copy
                Dim cols As DataTable = DtsSave_Voucher.Tables(Trim(SessionState.Clean(tgv_Taxonomy.Columns(e.ColumnIndex).Tag))).Copy
                dt.TableName = "TECPnnECTDFZXPTDxMain"
                cols.TableName = "TECPnnECTDDcZX"
                ds.Tables.Add(dt)
                ds.Tables.Add(cols)
                ds.AcceptChanges()
                ' A new detail form is created for each double-click and stored in FormRegistry
                ' before it is shown.
                FormRegistry.ShowDetailsConsolidationForm = New Frm_ShowDetailsConsolidation()
                ' Only the per-table headers built in Fill_Reports reach here, and their suffix is
                ' fixed. So the branch matches the previous-year suffix, or a table name containing
                ' this text after upper-casing.
                If UCase(tgv_Taxonomy.Columns(e.ColumnIndex).HeaderText).Contains("F*=") OrElse tgv_Taxonomy.Columns(e.ColumnIndex).HeaderText.EndsWith(" - سال قبل") Then
                    ' The ValueType code passed matches the filter used to fill that column:
                    ' DefaultDateFormat for previous-year cells, DefaultNumberFormat for the rest.
                    FormRegistry.ShowDetailsConsolidationForm.SendOption(ds, tgv_Taxonomy.CurrentNode, CInt(AppSettings.DefaultDateFormat))
                Else
                    FormRegistry.ShowDetailsConsolidationForm.SendOption(ds, tgv_Taxonomy.CurrentNode, CInt(AppSettings.DefaultNumberFormat))
                End If
                Dim result_formdetails As DialogResult = FormRegistry.ShowDetailsConsolidationForm.ShowDialog
            Catch ex As Exception
            End Try

        End If
    End Sub

    Private Sub FRM_UF_Closing_(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles Me.FormClosing
        Dispose(False)
    End Sub

    Private Sub TreeGridView1_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles Me.KeyDown
        ' Shift+F prints the grid with DstParent, as the print button does. In demo mode a notice
        ' is shown instead. And combines two Booleans here, because = binds tighter.
        If e.Shift And e.KeyCode = Keys.F Then
            Try
                If Not XBRL.IsDemo Then
                    GridState.PrintGrid(DstParent, tgv_Taxonomy)
                Else
                    Dim res As DialogResult = MessageBox.Show("این گزینه در نسخه داده‌پردازان نمونه امکان پذیر نیست. لطفا با بخش فروش داده‌پردازان نمونه تماس بگیرید")
                End If
            Catch ex As Exception
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Though named like a click handler, it is wired to the form's Load event, so it runs once
    ''' when the form loads.
    ''' </summary>
    Private Sub btn_Expand_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        SessionState.Try_Expand_Click()
    End Sub

    ''' <summary>
    ''' Same demo check and print call as the Shift+F shortcut, but without its Try, so a print
    ''' failure is not absorbed here.
    ''' </summary>
    Private Sub btn_Print_Click_(ByVal sender As Object, ByVal e As EventArgs) Handles btn_Print.Click
        If Not XBRL.IsDemo Then
            GridState.PrintGrid(DstParent, tgv_Taxonomy)
        Else
            Dim res As DialogResult = MessageBox.Show("این گزینه در نسخه داده‌پردازان نمونه امکان پذیر نیست. لطفا با بخش فروش داده‌پردازان نمونه تماس بگیرید")
        End If
    End Sub

    Private Sub btn_Close_Click_(ByVal sender As Object, ByVal e As EventArgs) Handles btn_Close.Click
        Me.Close()
    End Sub
End Class
