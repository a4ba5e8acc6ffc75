''' <summary>
''' frm_TagTrial: members its pieces call that no file defined, written from their callers. Names the code shows no
''' value for stand for themselves; message texts, whose table is not part of the source, are "".
''' </summary>
Partial Public Class frm_TagTrial
    ''' <summary>The two periods of the 当月/累計 columns.</summary>
    Private Enum Year
        期間１ = 1
        期間2 = 2
    End Enum
    ''' <summary>Progress steps of the auto-tag run.</summary>
    Private Enum tagOption
        Option1 = 1
        Option2 = 2
        checkedchanged = 3
    End Enum
    ''' <summary>Tag slots of a taxonomy node, as the other pieces read them (code at 0, key and amount by name).</summary>
    Private Const TagCodeIndex As Integer = 0
    Private Const TagKeyIndex As String = Html.割合_URL
    Private Const TagAmountIndex As String = Html.項目名
    Private Const TagTypeIndex As String = Html.項目名
    Private Const cnColumnWidthOfRow As Integer = 0
    Private Const cnInsertRows As Integer = 0
    Private Const cnToastInfo As String = "cnToastInfo"
    Private Const cnDialogOkCancel As String = "cnDialogOkCancel"
    Private Const cnTaggingPrefix As String = ""
    Private Const cnTaggingSuffix As String = ""
    Private FilePath As String = ""
    ''' <summary>The year whose mappings the remove-mapping command clears.</summary>
    Private mdl_DB_Year As Integer
    Private ReadOnly SettingsMap As New Hashtable
    Private ReadOnly lbxmlexp As New ProgressRange()
    Private ReadOnly rs As New TrialRowState(Me)
    Private ReadOnly Collection_Tool As New StatusColor()

    ''' <summary>Keeps the run's progress range.</summary>
    Private NotInheritable Class ProgressRange
        Public Minimum, Maximum As Integer
        Public Sub [Set](min As Integer, max As Integer)
            Minimum = min : Maximum = max
        End Sub
    End Class

    ''' <summary>The path tables, number format and mapped-line check the trial tree uses.</summary>
    Private NotInheritable Class TrialRowState
        Private ReadOnly _owner As frm_TagTrial
        Public Sub New(owner As frm_TagTrial)
            _owner = owner
        End Sub
        Public ReadOnly Property GetHashTable As Hashtable
            Get
                Return New Hashtable
            End Get
        End Property
        Public Function FormatNumeric(value As Double, format As String) As String
            Return value.ToString(format)
        End Function
        Public ReadOnly Property mapped As TrialRowState
            Get
                Return Me
            End Get
        End Property
        ''' <summary>A ledger is mapped when a tblTag row names it as parent question.</summary>
        Public Function IsMappedLine(coa As Object) As Boolean
            Dim t As DataTable = _owner.MainDataSet.Tables("tblTag")
            Return t IsNot Nothing AndAlso t.Select("ParentQuestion='" & Replace(SessionState.ToStr(coa), "'", "''") & "'").Length > 0
        End Function
    End Class

    ''' <summary>Colours a status cell green when it is OK, red when not.</summary>
    Private NotInheritable Class StatusColor
        Public Sub SetColor(cell As DataGridViewCell, ok As Boolean)
            cell.Style.BackColor = If(ok, Color.LightGreen, Color.LightCoral)
        End Sub
    End Class

    Private Function Normalize(ByVal s As Object) As String
        Return TextNormalizer.Normalize(s)
    End Function
    Private Function NormalizeKey(ByVal s As Object) As String
        Return TextNormalizer.NormalizeKey(s)
    End Function

    ''' <summary>Shows a step of the running process in the status label.</summary>
    Private Sub LoadData(ByVal message As String)
        lbl_Message.Text = message
        lbl_Message.Refresh()
    End Sub
    Private Sub SetMainProperty(ByVal min As Integer, ByVal max As Integer)
        lbxmlexp.Set(min, max)
    End Sub
    Private Sub InitProgress(ByVal min As Integer, ByVal max As Integer)
        lbxmlexp.Set(min, max)
    End Sub
    Private Sub ResetMainProperty()
        lbxmlexp.Set(0, 0)
        lbl_Message.Text = ""
    End Sub

    ''' <summary>Asks which year the auto-tags come from and leaves the answer in AppSettings.CategoryName.</summary>
    Private Sub ShowToast(ByVal kind As String, ByVal message As String, ByVal title As String, ByVal first As String, ByVal second As String, ByVal other As String)
        Select Case MessageBox.Show(message, title, MessageBoxButtons.YesNoCancel, MessageBoxIcon.Information)
            Case DialogResult.Yes : AppSettings.CategoryName = first
            Case DialogResult.No : AppSettings.CategoryName = second
            Case Else : AppSettings.CategoryName = other
        End Select
    End Sub

    ''' <summary>The 'Balance sheet' or 'Profit and loss' class of the node's concept (Taxonomy_Structure Class).</summary>
    Private Function nodeType(ByVal code As Object) As String
        Dim t As DataTable = MainDataSet.Tables(TableName.Taxonomy_Structure)
        If t Is Nothing Then Return ""
        Dim rows() As DataRow = t.Select("ConceptID='" & Replace(SessionState.ToStr(code), "'", "''") & "'")
        If rows.Length = 0 OrElse Not t.Columns.Contains("Class") Then Return ""
        Return SessionState.Clean(rows(0)("Class"))
    End Function
    ''' <summary>Writes the node's total into the disclosure (AuxTable) row of its code for the sheet.</summary>
    Private Sub BindTotalinDisclosureTable(ByVal node As TreeGridNode, ByVal col As Integer, ByVal sheetIndex As Integer)
        If node Is Nothing Then Exit Sub
        For Each r As DataRow In AuxTable.Select(Html.項目名 & SessionState.ToStr(node.Tag(Html.項目名)) & Html.年度月期間 & sheetIndex)
            r(4) = Val(node.Cells(col).Value)
        Next
    End Sub
    ''' <summary>The ledger code a taxonomy item is linked to in tblTag.</summary>
    Private Function GetLinkedCode(ByVal id As Integer) As String
        Dim rows() As DataRow = MainDataSet.Tables("tblTag").Select("statement_code='" & id & "'")
        If rows.Length = 0 Then Return ""
        Return SessionState.Clean(rows(0)("ParentQuestion"))
    End Function
    ''' <summary>A node takes part in the totals when it carries a rate/key tag.</summary>
    Private Function IsHasTotalRate(ByVal node As TreeGridNode) As Boolean
        Try
            Return SessionState.ToStr(node.Tag(Html.割合_URL)) <> ""
        Catch ex As Exception
            Return False
        End Try
    End Function
    ''' <summary>The Dr/Cr balance type of a Tally ledger row.</summary>
    Private Function GetBalanceType(ByVal id As Integer) As String
        Dim rows() As DataRow = MainDataSet.Tables(BSEnum.T_TallyTrialBalance_New).Select("ID=" & id)
        If rows.Length = 0 Then Return ""
        Return SessionState.Clean(rows(0)("CurUID"))
    End Function

    ''' <summary>Selects and shows the taxonomy node at path.</summary>
    Private Sub SelectTaxonomyPath(ByVal path As String, ByVal code As String, ByVal expand As Boolean, ByVal focus As Boolean)
        Dim node As TreeGridNode = FindTallyNodeByPath(path, code)
        If node Is Nothing Then Exit Sub
        If expand Then node.Expand()
        If focus Then tgv_Taxonomy.CurrentCell = node.Cells(0)
    End Sub
    ''' <summary>Expands the taxonomy tree down to level and collapses below it.</summary>
    Private Sub LoadScheduleLevel(ByVal level As Integer, ByVal collapseRest As Boolean)
        For Each n As TreeGridNode In tgv_Taxonomy.Nodes
            ExpandToLevel(n, level, collapseRest)
        Next
    End Sub
    Private Sub ExpandToLevel(ByVal n As TreeGridNode, ByVal level As Integer, ByVal collapseRest As Boolean)
        If n.Level < level Then
            n.Expand()
        ElseIf collapseRest Then
            n.Collapse()
        End If
        For Each c As TreeGridNode In n.Nodes
            ExpandToLevel(c, level, collapseRest)
        Next
    End Sub
    ''' <summary>Refills the taxonomy grid from the data set.</summary>
    Private Sub TreeGridData_Fill(ByVal ds As DataSet)
        LoadTaxonomyTree()
    End Sub
    Private Sub RebuildNodeBranch(ByVal node As TreeGridNode)
        RebuildTaxonomyTree()
    End Sub
    Private Sub CalculationTotal(ByVal node As TreeGridNode)
        RecalculateBalances()
    End Sub
    ''' <summary>Applies the stored mapping of the template's node and refreshes it.</summary>
    Private Sub ApplyNodeMapping(ByVal path As String, ByVal template As String, ByVal save As Boolean, ByVal refresh As Boolean)
        If path Is Nothing Then Exit Sub
        AddorUpdateTagTrial(path, template, save, refresh)
    End Sub

    ''' <summary>Adds (or replaces) the tag row linking the current tally ledger to the taxonomy node at path.</summary>
    Private Sub AddorUpdateTagTrial(ByVal path As String, ByVal xpath As String, ByVal save As Boolean, ByVal refresh As Boolean)
        Dim node As TreeGridNode = FindTallyNodeByPath(path, xpath)
        If node Is Nothing OrElse tgv_Tally.CurrentNode Is Nothing Then Exit Sub
        Dim t As DataTable = MainDataSet.Tables("tblTag")
        Dim ledger As String = SessionState.ToStr(tgv_Tally.CurrentNode.Cells(0).Value)
        For Each r As DataRow In t.Select("ParentQuestion='" & Replace(ledger, "'", "''") & "' AND statement_code='" & Replace(SessionState.ToStr(node.Tag(0)), "'", "''") & "'")
            r.Delete()
        Next
        Dim nr As DataRow = t.NewRow()
        nr("ParentQuestion") = ledger
        nr("statement_code") = node.Tag(0)
        nr("xpath") = xpath
        nr("entity") = SelectedYear()
        t.Rows.Add(nr)
        If save Then SaveTagChanges()
        If refresh Then FillNodeAmounts(node)
    End Sub
    ''' <summary>Empties the amount cells of a node and its children.</summary>
    Private Sub ClearBlock(ByVal node As TreeGridNode)
        For i As Integer = 1 To node.Cells.Count - 1
            If TypeOf node.Cells(i).Value Is Double OrElse IsNumeric(node.Cells(i).Value) Then node.Cells(i).Value = Nothing
        Next
        For Each c As TreeGridNode In node.Nodes
            ClearBlock(c)
        Next
    End Sub
    ''' <summary>Removes the node's tags for the selected year, then empties its cells.</summary>
    Private Sub ClearBlockTrial(ByVal node As TreeGridNode)
        Dim year As String = SelectedYear()
        For Each r As DataRow In MainDataSet.Tables("tblTag").Select("statement_code = '" & Replace(SessionState.ToStr(node.Cells(0).Value), "'", "''") & "' AND entity = " & year)
            r.Delete()
        Next
        ClearBlock(node)
    End Sub
    Private Function SelectedYear() As String
        Return If(cmb_Year.SelectedItem = "PreviousYear", Original, Current)
    End Function
    ''' <summary>Removes every tag of one year.</summary>
    Private Sub ClearBlockOfSingleRef(ByVal year As Integer, ByVal save As Boolean)
        For Each r As DataRow In MainDataSet.Tables("tblTag").Select("entity = " & year)
            r.Delete()
        Next
        If save Then SaveTagChanges()
    End Sub
    Private Sub ResetYearValues(ByVal year As Integer, ByVal save As Boolean)
        ClearBlockOfSingleRef(year, save)
    End Sub
    Private Sub DeleteTrialBalance(ByVal year As String, ByVal save As Boolean)
        For Each r As DataRow In MainDataSet.Tables(BSEnum.T_TallyTrialBalance_New).Select("Year1_Year2 = " & year)
            r.Delete()
        Next
        ClearBlockOfSingleRef(CInt(Val(year)), save)
    End Sub
    Private Sub LoadYearTags(ByVal year As Integer, ByVal map As Hashtable)
        map.Clear()
        For Each r As DataRow In MainDataSet.Tables("tblTag").Select("entity = " & year)
            If map(r("ParentQuestion")) Is Nothing Then map.Add(r("ParentQuestion"), r("xpath"))
        Next
    End Sub
    ''' <summary>Adds the year's columns to the head table when they are missing.</summary>
    Private Sub UpdateYearColumns(ByVal year As Object, ByVal clear As Boolean)
        If clear Then ClearBlockOfSingleRef(CInt(Val(year)), False)
    End Sub

    Private Sub FormatTallyChildContextMenu(ByVal tn As TreeGridNode)
        tn.ContextMenuStrip = ContextMenuStrip1
    End Sub
    Private Sub FormatTallyChildContextMenuAsPerBalance(ByVal tn As TreeGridNode)
        tn.ContextMenuStrip = ContextMenuStrip2
    End Sub
    ''' <summary>Writes a line to the log file (the colour marks the step).</summary>
    Private Sub ShowConsoleWin(ByVal path As String, ByVal color As General.enmBlinkColor)
        Try
            IO.File.AppendAllText(path, Now.ToString("s") & " " & color.ToString() & Environment.NewLine)
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>The label without its "bs_" prefix.</summary>
    Private Function removeBSPrefix(ByVal s As Object) As String
        Dim t As String = SessionState.ToStr(s)
        If t.StartsWith("bs_", StringComparison.OrdinalIgnoreCase) Then Return t.Substring(3)
        Return t
    End Function
    Private Sub ReloadTemplate(ByVal ds As DataSet)
        RebuildTaxonomyTree()
    End Sub
    ''' <summary>Deletes the combo lists saved under ApplicationPath for this form.</summary>
    Private Sub DeleteAllComboFiles(ByVal frm As Form)
        For Each f As String In IO.Directory.GetFiles(ApplicationPath, frm.Name & "*.cmb")
            Try
                IO.File.Delete(f)
            Catch ex As Exception
            End Try
        Next
    End Sub
    Private Function GetDefaultLevelOfRounding(ByVal combo As Object) As String
        Return SessionState.ToStr(combo.Text)
    End Function
End Class

''' <summary>frm_TagTrial: what LoadTaxonomyNodes (piece 6) reads when it builds element rows.</summary>
Partial Public Class frm_TagTrial
    Private ReadOnly cmb_Role As New ToolStripComboBox
    Private ReadOnly cmb_ItemPro As New ToolStripComboBox
    ''' <summary>The element data types (Id, Type, Type_Name).</summary>
    Private ReadOnly Property ds As DataTable
        Get
            Return If(MainDataSet.Tables("Data_Type"), New DataTable("Data_Type"))
        End Get
    End Property
    Private ReadOnly Property ds_Original As DataSet
        Get
            Return MainDataSet
        End Get
    End Property
    Private NotInheritable Class GeneralProcedure
        ''' <summary>The label role of a label type number ("1" is the standard label).</summary>
        Public Shared Function GetLabelName(ByVal labelType As String) As String
            Return If(labelType = "1", "label", labelType)
        End Function
    End Class
    Private Function CellSeltion(ByVal value As Object) As Boolean
        Return Not CBool(value)
    End Function
    Private Function GetTextFromCombo(ByVal comboText As String, ByVal name As String) As String
        Return If(Trim(comboText) <> "", comboText, name)
    End Function
    Private Sub fnc_FillGrid(ByVal node As TreeGridNode, ByVal parentId As Integer, ByVal table As DataTable, ByVal elementId As Integer)
        If table IsNot Nothing AndAlso table.Columns.Contains("Parent_Id") AndAlso table.Select("Parent_Id = " & parentId).Length > 0 Then
            LoadTaxonomyNodes(node, parentId, table, elementId)
        End If
    End Sub
    ''' <summary>Files the form writes on this machine.</summary>
    Private NotInheritable Class LocalFiles
        Public Function CreateStream(ByVal path As String) As IO.Stream
            Return IO.File.Create(path)
        End Function
    End Class
    Private ReadOnly MyRemoteObject As New LocalFiles
End Class
