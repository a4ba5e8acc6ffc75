' Loads member lists and a parent/child tree for the balance-sheet spread form, and formats its
' OWC11 sheet according to the table shown in lbl_TableName. Control visibility, flags, indexes
' and thresholds come from AppHelpers.EnumLookup integers, and query and column text comes from
' AppHelpers.ManifestDataHolder. Each query is sent through _remoteServer.GetDataTableNew, and the
' returned bytes are unpacked into a DataTable by DataSetCodec.DecompressDataTable. The combo
' routines fill cmb_TypMembers.Items together with its parallel ItemData lists, one entry per
' accepted row. AddChildNodes builds tree nodes whose cell Tag holds an ArrayList, and
' UpdateNodePaths later appends to that list, so the tree must be built first.
Imports Ionic.Zip
Imports System.Data.SqlClient
Imports System.Runtime.InteropServices

Imports Brasatia.cGst.DALC
Imports WebControl
Imports WebControlCS
Imports AdvancedDataGridView
Imports System.Math
Imports Newtonsoft
Partial Public Class Frm_spreadbalancesheet
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Sets visibility, UseMemberFilter, the selected index and LayoutMode from looked-up integers,
    ''' where any nonzero value means True; the index must be -1 or within cmb_EqPref's item count,
    ''' or the ComboBox throws ArgumentOutOfRangeException.
    ''' </summary>
    Private Sub LoadEqPrefs()
        cmb_EqPref.Visible = AppHelpers.EnumLookup.GetInt(315536) <> 0
        cmb_memb.Visible = AppHelpers.EnumLookup.GetInt(315540) <> 0
        UseMemberFilter = AppHelpers.EnumLookup.GetInt(315544) <> 0
        cmb_EqPref.SelectedIndex = AppHelpers.EnumLookup.GetInt(315548)
        LayoutMode = AppHelpers.EnumLookup.GetInt(315552)
    End Sub

    Private Sub PopulateMemberCombos()
        cmb_TypMembers.Visible = AppHelpers.EnumLookup.GetInt(315556) <> 0
        Label4.Visible = AppHelpers.EnumLookup.GetInt(315560) <> 0
        TypeFilterEnabled = AppHelpers.EnumLookup.GetInt(315564) <> 0
        btn_Add.Visible = AppHelpers.EnumLookup.GetInt(315568) <> 0
        btn_Add.Text = AppHelpers.ManifestDataHolder.GetString2(439618)
        Dim dtTypMember, dtTypMember2 As DataTable

        ' The first query is built from lookup text, two session values and AppSettings.Original.
        ' The second query omits the second session value and serves as the pool searched for each
        ' row of the first.
        Dim cmd1() As Byte = _remoteServer.GetDataTableNew(AppHelpers.AppSettings.Connection, AppHelpers.ManifestDataHolder.GetString2(439645) & AppHelpers.SessionState.ToStr(AppHelpers.ManifestDataHolder.GetString2(439736)) & AppHelpers.ManifestDataHolder.GetString2(439809) & AppHelpers.SessionState.ToStr(AppHelpers.ManifestDataHolder.GetString2(439862)) & AppHelpers.ManifestDataHolder.GetString2(439885) & AppHelpers.AppSettings.Original, AppHelpers.AppSettings.ConnectionStatus)
        dtTypMember = DataSetCodec.DecompressDataTable(cmd1, AppHelpers.EnumLookup.GetInt(315600))

        Dim cmd As Byte() = _remoteServer.GetDataTableNew(AppHelpers.AppSettings.Connection, AppHelpers.ManifestDataHolder.GetString2(439645) & AppHelpers.SessionState.ToStr(AppHelpers.ManifestDataHolder.GetString2(439736)) & AppHelpers.ManifestDataHolder.GetString2(439885) & AppHelpers.AppSettings.Original, AppHelpers.AppSettings.ConnectionStatus)
        dtTypMember2 = DataSetCodec.DecompressDataTable(cmd, AppHelpers.EnumLookup.GetInt(315604))

        cmb_TypMembers.Items.Clear()
        cmb_TypMembers.ItemData.Clear()

        For Each Row As DataRow In dtTypMember.Rows
            cmb_TypMembers.Items.Add(AppHelpers.SessionState.Clean(Row.Item(AppHelpers.ManifestDataHolder.GetString2(21383))))
            ' The stored key is the code column cut with Substring, using the separator's position
            ' as the length; for a code "ABSx" with separator S, IndexOf gives 2. A code without
            ' the separator gives -1 and throws here, outside the Try, which ends the whole loop.
            cmb_TypMembers.ItemData.Add(AppHelpers.SessionState.Clean(Row.Item(AppHelpers.ManifestDataHolder.GetString2(135666))).Substring(AppHelpers.EnumLookup.GetInt(315608), AppHelpers.SessionState.Clean(Row.Item(AppHelpers.ManifestDataHolder.GetString2(135666))).IndexOf(AppHelpers.ManifestDataHolder.GetString2(12799))))

            ' Builds a DataTable.Select filter from a lookup prefix, the same code prefix and a
            ' suffix; the query on the next line differs only in its suffix, giving one row set
            ' for ItemData1 and one for ItemData2.
            Dim dtTypMember3() As DataRow = dtTypMember2.Select(AppHelpers.ManifestDataHolder.GetString2(19858) & AppHelpers.SessionState.ToStr(AppHelpers.SessionState.Clean(Row.Item(AppHelpers.ManifestDataHolder.GetString2(135666))).Substring(AppHelpers.EnumLookup.GetInt(315612), AppHelpers.SessionState.Clean(Row.Item(AppHelpers.ManifestDataHolder.GetString2(135666))).IndexOf(AppHelpers.ManifestDataHolder.GetString2(12799)))) & AppHelpers.ManifestDataHolder.GetString2(439912))

            Dim dtTypMember4() As DataRow = dtTypMember2.Select(AppHelpers.ManifestDataHolder.GetString2(19858) & AppHelpers.SessionState.ToStr(AppHelpers.SessionState.Clean(Row.Item(AppHelpers.ManifestDataHolder.GetString2(135666))).Substring(AppHelpers.EnumLookup.GetInt(315616), AppHelpers.SessionState.Clean(Row.Item(AppHelpers.ManifestDataHolder.GetString2(135666))).IndexOf(AppHelpers.ManifestDataHolder.GetString2(12799)))) & AppHelpers.ManifestDataHolder.GetString2(440027))
            ' Exceptions while reading the matched rows are discarded, so a bad row only skips the
            ' remaining adds for that row and the loop goes on.
            Try
                ' An empty string is added when the match count does not exceed the threshold, so
                ' a row without a match still gets an entry.
                If dtTypMember3.Length > AppHelpers.EnumLookup.GetInt(315620) Then
                    cmb_TypMembers.ItemData1.Add(AppHelpers.SessionState.Clean(dtTypMember3(AppHelpers.EnumLookup.GetInt(315624)).Item(AppHelpers.ManifestDataHolder.GetString2(21383))))
                Else
                    cmb_TypMembers.ItemData1.Add("")
                End If
                If dtTypMember4.Length > AppHelpers.EnumLookup.GetInt(315628) Then
                    cmb_TypMembers.ItemData2.Add(AppHelpers.SessionState.Clean(dtTypMember4(AppHelpers.EnumLookup.GetInt(315632)).Item(AppHelpers.ManifestDataHolder.GetString2(21383))))
                Else
                    cmb_TypMembers.ItemData2.Add("")
                End If
            Catch ex As Exception
            End Try
        Next

        LayoutMode = AppHelpers.EnumLookup.GetInt(315636)
    End Sub

    ''' <summary>
    ''' Loads a single unparameterised query and shows one combo entry per distinct composed code,
    ''' keeping the first row's id for each.
    ''' </summary>
    Private Sub LoadMembersFromTable()
        cmb_TypMembers.Visible = AppHelpers.EnumLookup.GetInt(315640) <> 0
        Label4.Visible = AppHelpers.EnumLookup.GetInt(315644) <> 0
        MemberTypeEnabled = AppHelpers.EnumLookup.GetInt(315648) <> 0
        btn_Add.Visible = AppHelpers.EnumLookup.GetInt(315652) <> 0
        btn_Add.Text = AppHelpers.ManifestDataHolder.GetString2(440134)
        Dim dtTypMember As DataTable

        Dim cmd1() As Byte = _remoteServer.GetDataTableNew(AppHelpers.AppSettings.Connection, AppHelpers.ManifestDataHolder.GetString2(440169), AppHelpers.AppSettings.ConnectionStatus)
        dtTypMember = DataSetCodec.DecompressDataTable(cmd1, AppHelpers.EnumLookup.GetInt(315656))

        cmb_TypMembers.Items.Clear()
        cmb_TypMembers.ItemData.Clear()
        Dim contador As Integer = AppHelpers.EnumLookup.GetInt(315660)

        Dim ItemDat As New ArrayList
        For Each row As DataRow In dtTypMember.Rows
            ' Joins three columns: each trimmed value that compares equal to an empty string adds
            ' nothing, and any other value adds itself plus a separator. With values "A", "" and
            ' "C" and separator S, the result is "ASCS". The compare mode is Text when the lookup
            ' is nonzero, otherwise Binary. IIf evaluates both arms, so every column is read for
            ' every row.
            Dim code As String = CStr(IIf(StrComp(Trim(AppHelpers.SessionState.Clean(row.Item(AppHelpers.ManifestDataHolder.GetString2(38350)))), "", If(AppHelpers.EnumLookup.GetInt(315664) <> 0, CompareMethod.Text, CompareMethod.Binary)) = AppHelpers.EnumLookup.GetInt(315668), "", Trim(AppHelpers.SessionState.Clean(row.Item(AppHelpers.ManifestDataHolder.GetString2(38350)))) & AppHelpers.ManifestDataHolder.GetString2(4552)) & IIf(StrComp(Trim(AppHelpers.SessionState.Clean(row.Item(AppHelpers.ManifestDataHolder.GetString2(38361)))), "", If(AppHelpers.EnumLookup.GetInt(315672) <> 0, CompareMethod.Text, CompareMethod.Binary)) = AppHelpers.EnumLookup.GetInt(315676), "", Trim(AppHelpers.SessionState.Clean(row.Item(AppHelpers.ManifestDataHolder.GetString2(38361)))) & AppHelpers.ManifestDataHolder.GetString2(4552)) & IIf(StrComp(Trim(AppHelpers.SessionState.Clean(row.Item(AppHelpers.ManifestDataHolder.GetString2(38372)))), "", If(AppHelpers.EnumLookup.GetInt(315680) <> 0, CompareMethod.Text, CompareMethod.Binary)) = AppHelpers.EnumLookup.GetInt(315684), "", Trim(AppHelpers.SessionState.Clean(row.Item(AppHelpers.ManifestDataHolder.GetString2(38372)))) & AppHelpers.ManifestDataHolder.GetString2(4552)))
            contador = contador + AppHelpers.EnumLookup.GetInt(315688)
            ' Duplicates are detected on normalized, trimmed text with a linear ArrayList search,
            ' so a later row whose text normalizes the same is dropped and its id never reaches
            ' ItemData.
            If Not ItemDat.Contains(AppHelpers.TextNormalizer.Normalize(Trim(code))) Then
                ItemDat.Add(AppHelpers.TextNormalizer.Normalize(Trim(code)))
                cmb_TypMembers.Items.Add(Trim(code))
                ' ItemData holds the id column as a string plus a lookup suffix, at the same index
                ' as the display text.
                cmb_TypMembers.ItemData.Add(CStr(row.Item(AppHelpers.ManifestDataHolder.GetString2(26016))) & AppHelpers.ManifestDataHolder.GetString2(81708))
            End If
        Next

        LayoutMode = AppHelpers.EnumLookup.GetInt(315692)
    End Sub

    ''' <summary>
    ''' Recursively adds the rows whose parent column equals parentId under node, in the order given
    ''' by the Select sort expression. A cycle in the parent links recurses until the stack
    ''' overflows.
    ''' </summary>
    Private Sub AddChildNodes(ByVal node As TreeGridNode, ByVal parentId As Integer, ByVal table As DataTable)
        ' Holds the ids already added in this call only, so duplicates are suppressed among
        ' siblings but not across levels.
        Dim added As Hashtable = New Hashtable
        Dim rows() As DataRow = table.Select(AppHelpers.ManifestDataHolder.GetString2(26326) & CStr(parentId), AppHelpers.ManifestDataHolder.GetString2(128608))
        For Each row As DataRow In rows
            ' Repeats the filter of the Select above, so this count is the same for every row in
            ' the call. If the count is above the threshold, each row becomes a child node.
            ' Otherwise the rows' own children are attached directly to node, skipping this level.
            If table.Select(AppHelpers.ManifestDataHolder.GetString2(26326) & CStr(parentId)).Length > AppHelpers.EnumLookup.GetInt(315700) Then
                If added(row.Item(AppHelpers.ManifestDataHolder.GetString2(26016))) Is Nothing Then
                    added.Add(row.Item(AppHelpers.ManifestDataHolder.GetString2(26016)), row.Item(AppHelpers.ManifestDataHolder.GetString2(26016)))
                    node.Nodes.Add("")
                    ' Nodes.Add appends, so the new child is found by counting back from
                    ' Nodes.Count.
                    Dim child As TreeGridNode = node.Nodes(node.Nodes.Count - AppHelpers.EnumLookup.GetInt(315704))
                    child.Cells(AppHelpers.EnumLookup.GetInt(315708)).Value = row.Item(AppHelpers.ManifestDataHolder.GetString2(21130))
                    child.Cells(AppHelpers.EnumLookup.GetInt(315720)).Tag = New ArrayList
                    ' The cast needs the cell read here to be the one whose Tag was given a new
                    ' ArrayList on the line above; any other cell fails the cast or gives Nothing.
                    CType(child.Cells(AppHelpers.EnumLookup.GetInt(315728)).Tag, ArrayList).Add(Trim(AppHelpers.SessionState.Clean(row.Item(AppHelpers.ManifestDataHolder.GetString2(79519)))))
                    AddChildNodes(child, CInt(row.Item(AppHelpers.ManifestDataHolder.GetString2(26016))), table)
                End If
            Else
                AddChildNodes(node, CInt(row.Item(AppHelpers.ManifestDataHolder.GetString2(26016))), table)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Walks the tree depth-first from tgv's roots when called without a node. For each node it
    ''' sets the tag from tgv.FullPathSpecial and appends the cell text plus _filterText to the Tag
    ''' ArrayList. Each call appends again, so the lists grow on every call. An exception stops the
    ''' walk where it occurs, leaving later nodes unchanged.
    ''' </summary>
    Private Sub UpdateNodePaths(Optional ByVal node As TreeGridNode = Nothing)
        Try
            If node Is Nothing Then
                For Each child As TreeGridNode In tgv.Nodes
                    AppHelpers.NodeTagSetter.SetTag(child, tgv.FullPathSpecial(child))
                    CType(child.Cells(AppHelpers.EnumLookup.GetInt(315736)).Tag, ArrayList).Add(CStr(AppHelpers.NodeAccessor.GetCells(child)) & _filterText)
                    UpdateNodePaths(child)
                Next
            Else
                For Each child As TreeGridNode In node.Nodes
                    AppHelpers.NodeTagSetter.SetTag(child, tgv.FullPathSpecial(child))
                    CType(child.Cells(AppHelpers.EnumLookup.GetInt(315740)).Tag, ArrayList).Add(CStr(AppHelpers.NodeAccessor.GetCells(child)) & _filterText)
                    UpdateNodePaths(child)
                Next
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Returns a Boolean as Object. A direct match on the first filter returns the first lookup
    ''' flag. Otherwise it recurses into each row selected by the second filter and returns at the
    ''' first row whose result equals the compared flag, else the final flag. The comparison with an
    ''' Object result relies on late binding.
    ''' </summary>
    Private Function HasMatchingChild(ByVal id As Integer, ByVal table As DataTable) As Object
        If table.Select(AppHelpers.ManifestDataHolder.GetString2(440393) & CStr(id)).Length > AppHelpers.EnumLookup.GetInt(315744) Then
            Return AppHelpers.EnumLookup.GetInt(315748) <> 0
        Else
            Dim rows() As DataRow = table.Select(AppHelpers.ManifestDataHolder.GetString2(440510) & CStr(id))
            For Each row As DataRow In rows
                If HasMatchingChild(CInt(row.Item(AppHelpers.ManifestDataHolder.GetString2(96981))), table) = (AppHelpers.EnumLookup.GetInt(315756) <> 0) Then
                    Return AppHelpers.EnumLookup.GetInt(315764) <> 0
                End If
            Next
            Return AppHelpers.EnumLookup.GetInt(315772) <> 0
        End If
    End Function

    ''' <summary>
    ''' New empty collections replace _cache and _resultList instead of clearing them, so any other
    ''' reference to the old objects keeps their contents.
    ''' </summary>
    Private Sub ResetCachesOnClose(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        _cache = New Hashtable
        _resultList = New ArrayList

    End Sub

    ''' <summary>
    ''' Chooses a branch by comparing the normalized table name with three normalized keys, then
    ''' sets one column width as the main form width divided by (Val(_codeText) minus a constant)
    ''' times a constant. For example, a width of 1000 and a divisor of 50 gives 20. Val returns 0
    ''' for non-numeric text, and a zero divisor yields Infinity or NaN rather than throwing. Any
    ''' sheet error is discarded.
    ''' </summary>
    Private Sub FormatSheetCells()
        Try
            If StrComp(AppHelpers.TextNormalizer.Normalize(Trim(lbl_TableName.Text)), AppHelpers.TextNormalizer.NormalizeKey(AppHelpers.ManifestDataHolder.GetString2(22502)), If(AppHelpers.EnumLookup.GetInt(315776) <> 0, CompareMethod.Text, CompareMethod.Binary)) = 0 Then
                Dim width1 As Double = Val(AppHelpers.FormRegistry.MainForm.Width) / ((Val(_codeText) - AppHelpers.EnumLookup.GetConstant(315780)) * AppHelpers.EnumLookup.GetConstant(315788))
                ExcelObj.ActiveSheet.Range(AppHelpers.ManifestDataHolder.GetString2(126656) & Trim(_currentKey2) & AppHelpers.ManifestDataHolder.GetString2(440523), System.Reflection.Missing.Value).ColumnWidth = width1
            ElseIf StrComp(AppHelpers.TextNormalizer.Normalize(Trim(lbl_TableName.Text)), AppHelpers.TextNormalizer.NormalizeKey(AppHelpers.ManifestDataHolder.GetString2(22662)), If(AppHelpers.EnumLookup.GetInt(315796) <> 0, CompareMethod.Text, CompareMethod.Binary)) = 0 Then
                Dim width2 As Double = Val(AppHelpers.FormRegistry.MainForm.Width) / ((Val(_codeText) - AppHelpers.EnumLookup.GetConstant(315800)) * AppHelpers.EnumLookup.GetConstant(315808))
                ExcelObj.ActiveSheet.Range(AppHelpers.ManifestDataHolder.GetString2(126656) & Trim(_currentKey2) & AppHelpers.ManifestDataHolder.GetString2(440523), System.Reflection.Missing.Value).ColumnWidth = width2
            ElseIf StrComp(AppHelpers.TextNormalizer.Normalize(Trim(lbl_TableName.Text)), AppHelpers.TextNormalizer.NormalizeKey(AppHelpers.ManifestDataHolder.GetString2(22810)), If(AppHelpers.EnumLookup.GetInt(315816) <> 0, CompareMethod.Text, CompareMethod.Binary)) = 0 Then
                ' This branch shades fixed ranges light gray before setting the width; the colour
                ' is passed as its name string, "LightGray".
                Dim interior1 As OWC11.Interior = ExcelObj.ActiveSheet.Range(AppHelpers.ManifestDataHolder.GetString2(440528), System.Reflection.Missing.Value).Interior
                Dim width3 As Double
                interior1.Color = Color.LightGray.Name
                Dim interior2 As OWC11.Interior = ExcelObj.ActiveSheet.Range(AppHelpers.ManifestDataHolder.GetString2(440547), System.Reflection.Missing.Value).Interior
                interior2.Color = Color.LightGray.Name
                Dim interior3 As OWC11.Interior = ExcelObj.ActiveSheet.Range(AppHelpers.ManifestDataHolder.GetString2(440547), System.Reflection.Missing.Value).Interior
                interior3.Color = Color.LightGray.Name
                Dim interior4 As OWC11.Interior = ExcelObj.ActiveSheet.Range(AppHelpers.ManifestDataHolder.GetString2(440568), System.Reflection.Missing.Value).Interior
                interior4.Color = Color.LightGray.Name
                Dim interior5 As OWC11.Interior = ExcelObj.ActiveSheet.Range(AppHelpers.ManifestDataHolder.GetString2(440591), System.Reflection.Missing.Value).Interior
                interior5.Color = Color.LightGray.Name
                width3 = Val(AppHelpers.FormRegistry.MainForm.Width) / ((Val(_codeText) - AppHelpers.EnumLookup.GetConstant(315820)) * AppHelpers.EnumLookup.GetConstant(315828))
                ExcelObj.ActiveSheet.Range(AppHelpers.ManifestDataHolder.GetString2(126656) & Trim(_currentKey2) & AppHelpers.ManifestDataHolder.GetString2(440523), System.Reflection.Missing.Value).ColumnWidth = width3
            Else
                Dim width4 As Double = Val(AppHelpers.FormRegistry.MainForm.Width) / ((Val(_codeText) - AppHelpers.EnumLookup.GetConstant(315836)) * AppHelpers.EnumLookup.GetConstant(315844))
                ExcelObj.ActiveSheet.Range(AppHelpers.ManifestDataHolder.GetString2(126656) & Trim(_currentKey2) & AppHelpers.ManifestDataHolder.GetString2(440523), System.Reflection.Missing.Value).ColumnWidth = width4
            End If
            ' Label1 visibility follows whether cmb_TypMembers is shown, with each case taking its
            ' value from its own lookup.
            If cmb_TypMembers.Visible Then
                Label1.Visible = AppHelpers.EnumLookup.GetInt(315852) <> 0
            Else
                Label1.Visible = AppHelpers.EnumLookup.GetInt(315856) <> 0
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Sets the range's underline style from a looked-up integer cast to XlUnderlineStyle and its
    ''' font colour to the name "Blue"; a failure on either step is discarded and leaves the rest
    ''' unchanged.
    ''' </summary>
    Private Sub ApplyUnderline(ByVal e As OWC11.Range)
        Try
            e.Font.Underline = CType(AppHelpers.EnumLookup.GetInt(315860), OWC11.XlUnderlineStyle)
            Dim font1 As OWC11.Font = e.Font
            font1.Color = Color.Blue.Name
        Catch ex As Exception
        End Try
    End Sub

End Class
