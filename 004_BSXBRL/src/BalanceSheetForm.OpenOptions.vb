' Configures the form's labels, titles, captions and data-source names for one of two open types,
' and handles cell entry, text changes and key presses for its two tree grids. SendOption stores
' the titles, source table names and status text in fields shared with the rest of the class.
' HandleKeyDown records which grid raised a key in _keyMode, can move the selection between
' TreeGridView1 and TreeGridView2, and otherwise routes keys to node removal, column moves or
' in-cell editing. HandleCellClick passes each entered node to AccumulateNodeTotals.
' ValidateInputText keeps _selectionKey as the last text that passed its character check.
Imports AdvancedDataGridView
Partial Public Class BalanceSheetForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Both branches assign the same set of members, so every title, label, source table name,
    ''' status text and the button and window captions are replaced whichever type is passed. Any
    ''' value other than the looked-up one takes the Else branch, and _openType keeps the raw
    ''' argument either way.
    ''' </summary>
    Public Sub SendOption(ByVal OpenType As Integer)
        _openType = OpenType
        If OpenType = AppHelpers.EnumLookup.GetInt(158712) Then
            _assetsTitle = AppHelpers.ManifestDataHolder.GetString2(12221)
            _liabilitiesTitle = AppHelpers.ManifestDataHolder.GetString2(77933)
            lbl_Balance_sheet.Text = AppHelpers.ManifestDataHolder.GetString2(218516)
            lbl_Assets.Text = AppHelpers.ManifestDataHolder.GetString2(264333)
            lbl_Liabilities.Text = AppHelpers.ManifestDataHolder.GetString2(263993)
            lbl_Total_Assets.Text = AppHelpers.ManifestDataHolder.GetString2(264494)
            lbl_Total_Liabilities.Text = AppHelpers.ManifestDataHolder.GetString2(264277)
            _assetsSourceTable = AppHelpers.ManifestDataHolder.GetString2(264829)
            _liabilitiesSourceTable = AppHelpers.ManifestDataHolder.GetString2(264850)
            _statusText = AppHelpers.ManifestDataHolder.GetString2(264881)
            ' The button caption reuses the string the Else branch puts in the heading label, and
            ' the Else branch's button caption reuses this branch's heading string, so the button
            ' always shows the other type's heading.
            btn_FormChange.Text = AppHelpers.ManifestDataHolder.GetString2(264942)
            Me.Text = AppHelpers.ManifestDataHolder.GetString2(264971)
        Else
            _assetsTitle = AppHelpers.ManifestDataHolder.GetString2(80673)
            _liabilitiesTitle = AppHelpers.ManifestDataHolder.GetString2(128674)
            lbl_Balance_sheet.Text = AppHelpers.ManifestDataHolder.GetString2(264942)
            lbl_Assets.Text = AppHelpers.ManifestDataHolder.GetString2(265008)
            lbl_Liabilities.Text = AppHelpers.ManifestDataHolder.GetString2(265023)
            lbl_Total_Assets.Text = AppHelpers.ManifestDataHolder.GetString2(265038)
            lbl_Total_Liabilities.Text = AppHelpers.ManifestDataHolder.GetString2(265065)
            _assetsSourceTable = AppHelpers.ManifestDataHolder.GetString2(265092)
            _liabilitiesSourceTable = AppHelpers.ManifestDataHolder.GetString2(265115)
            _statusText = AppHelpers.ManifestDataHolder.GetString2(265138)
            btn_FormChange.Text = AppHelpers.ManifestDataHolder.GetString2(218516)
            Me.Text = AppHelpers.ManifestDataHolder.GetString2(265205)
        End If
    End Sub
    ''' <summary>
    ''' Runs on CellEnter for both grids, so it fires whenever the current cell changes, whether by
    ''' mouse, keyboard or code.
    ''' </summary>
    Private Sub HandleCellClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles TreeGridView1.CellEnter, TreeGridView2.CellEnter
        Dim currentNode As TreeGridNode = CType(sender, TreeGridView).CurrentNode
        AccumulateNodeTotals(currentNode)
    End Sub
    Private Sub ValidateInputText(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Ledger.TextChanged

        ' Any exception raised during the scan is caught and discarded, leaving the text and
        ' _selectionKey as they were at that point.
        Try

            ' An empty text skips the check entirely and leaves _selectionKey unchanged.
            If AppHelpers.StringComparer.CompareString(_dragSourceControl.Text, String.Empty, AppHelpers.EnumLookup.GetInt(158716) <> 0) <> 0 Then
                ' The start, end offset and step of the scan all come from lookups, so which
                ' characters are inspected depends on those values.
                For count As Integer = AppHelpers.EnumLookup.GetInt(158724) To _dragSourceControl.Text.Length - AppHelpers.EnumLookup.GetInt(158720) Step AppHelpers.EnumLookup.GetInt(158744)
                    Dim sa As Integer
                    Dim SplChkIndex As Char = _dragSourceControl.Text.Chars(count)
                    sa = AscW(SplChkIndex.ToString())
                    ' A character passes only when both comparison results, each turned into 1 or
                    ' 0, equal their looked-up flags; the Then branch is empty, so every other
                    ' character goes to the rejection branch.
                    If (If(sa < AppHelpers.EnumLookup.GetInt(158728), 1, 0) = AppHelpers.EnumLookup.GetInt(158732) And If(sa > AppHelpers.EnumLookup.GetInt(158736), 1, 0) = AppHelpers.EnumLookup.GetInt(158740)) Then
                    Else
                        ' On a rejected character, the text is restored to the text held from the
                        ' previous check.
                        _dragSourceControl.Text = _selectionKey
                        Exit Sub
                    End If
                Next

                ' This runs after the loop only when no character was rejected.
                _selectionKey = _dragSourceControl.Text
            End If

        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' If the sender's name matches neither string, _keyMode keeps its value from the previous key
    ''' press, which then decides the cross-grid branch below.
    ''' </summary>
    Private Sub HandleKeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TreeGridView1.KeyDown, TreeGridView2.KeyDown
        If AppHelpers.StringComparer.CompareString(CType(sender, TreeGridView).Name, AppHelpers.ManifestDataHolder.GetString2(264346), AppHelpers.EnumLookup.GetInt(158748) <> 0) = 0 Then
            _keyMode = AppHelpers.EnumLookup.GetInt(158752)
        ElseIf AppHelpers.StringComparer.CompareString(CType(sender, TreeGridView).Name, AppHelpers.ManifestDataHolder.GetString2(264016), AppHelpers.EnumLookup.GetInt(158756) <> 0) = 0 Then
            _keyMode = AppHelpers.EnumLookup.GetInt(158760)
        End If

        If _keyMode = AppHelpers.EnumLookup.GetInt(158764) Then
            Select Case e.KeyCode
                Case AppHelpers.EnumLookup.GetInt(158768)
                    If CType(sender, TreeGridView).CurrentCell.RowIndex = AppHelpers.EnumLookup.GetInt(158772) Then
                        ' _isSyncing takes one looked-up value while the other grid's cell is
                        ' cleared, another while this grid's selection is set, and a third
                        ' afterwards.
                        _isSyncing = AppHelpers.EnumLookup.GetInt(158776) <> 0
                        TreeGridView2.CurrentCell = Nothing
                        _isSyncing = AppHelpers.EnumLookup.GetInt(158780) <> 0
                        TreeGridView1.CurrentCell = TreeGridView1.Nodes(AppHelpers.EnumLookup.GetInt(158784)).Cells(AppHelpers.EnumLookup.GetInt(158788))
                        _isSyncing = AppHelpers.EnumLookup.GetInt(158792) <> 0
                        Dim firstFocused As Boolean = TreeGridView1.Focus()
                        ' Suppressing the key press and exiting keeps both the grid's own handling
                        ' and the general chain below from acting on this key.
                        e.SuppressKeyPress = AppHelpers.EnumLookup.GetInt(158796) <> 0
                        Exit Sub
                    End If
            End Select
        ElseIf _keyMode = AppHelpers.EnumLookup.GetInt(158800) Then
            Select Case e.KeyCode
                Case AppHelpers.EnumLookup.GetInt(158804)
                    ' This branch compares the row index to a literal 0 rather than to a looked-up
                    ' value.
                    If CType(sender, TreeGridView).CurrentCell.RowIndex = 0 Then
                        _isSyncing = AppHelpers.EnumLookup.GetInt(158808) <> 0
                        TreeGridView1.CurrentCell = Nothing
                        _isSyncing = AppHelpers.EnumLookup.GetInt(158812) <> 0
                        TreeGridView2.CurrentCell = TreeGridView2.Nodes(AppHelpers.EnumLookup.GetInt(158816)).Cells(AppHelpers.EnumLookup.GetInt(158820))
                        _isSyncing = AppHelpers.EnumLookup.GetInt(158824) <> 0
                        Dim secondFocused As Boolean = TreeGridView2.Focus()
                        e.SuppressKeyPress = AppHelpers.EnumLookup.GetInt(158828) <> 0
                        Exit Sub
                    End If
            End Select
        End If
        ' A key matching this first code does nothing, and because the chain is ElseIf it also
        ' skips every branch below.
        If e.KeyCode = AppHelpers.EnumLookup.GetInt(158832) Then
        ElseIf e.KeyCode = AppHelpers.EnumLookup.GetInt(158836) And If(CType(sender, TreeGridView).CurrentNode Is Nothing, 1, 0) = AppHelpers.EnumLookup.GetInt(158840) Then
            ' Removal runs only for a node whose looked-up cell is non-empty after
            ' SessionState.Clean and that has no child nodes.
            If AppHelpers.StringComparer.CompareString(CStr(AppHelpers.SessionState.Clean(CType(sender, TreeGridView).CurrentNode.Cells(AppHelpers.EnumLookup.GetInt(158844)).Value)), "", AppHelpers.EnumLookup.GetInt(158848) <> 0) <> 0 Then
                If CType(sender, TreeGridView).CurrentNode.Nodes.Count = 0 Then
                    Dim formNode As TreeGridNode = CType(sender, TreeGridView).CurrentNode
                    Dim formName As Object = RemoveNodeAndArchive(formNode, CType(sender, TreeGridView))
                End If
            End If
        ElseIf e.KeyCode = AppHelpers.EnumLookup.GetInt(158852) Then
            ' Moves the selection to a looked-up column in the same row without changing the row.
            CType(sender, TreeGridView).CurrentCell = CType(sender, TreeGridView).CurrentRow.Cells(AppHelpers.EnumLookup.GetInt(158856))
        ElseIf e.KeyCode = AppHelpers.EnumLookup.GetInt(158860) Then
            ' When the normalized sender name matches, selection and focus move to TreeGridView2;
            ' any other sender moves them to TreeGridView1. In both cases OnCellClick is called
            ' with the target grid and newly built event arguments after the cell is set.
            If AppHelpers.StringComparer.CompareString(AppHelpers.TextNormalizer.Normalize(CType(sender, TreeGridView).Name), AppHelpers.ManifestDataHolder.GetString2(265244), AppHelpers.EnumLookup.GetInt(158864) <> 0) = 0 Then
                TreeGridView2.CurrentCell = TreeGridView2.Nodes(AppHelpers.EnumLookup.GetInt(158868)).Cells(AppHelpers.EnumLookup.GetInt(158872))
                OnCellClick(TreeGridView2, New DataGridViewCellEventArgs(AppHelpers.EnumLookup.GetInt(158876), AppHelpers.EnumLookup.GetInt(158880)))
                Dim liabilitiesFocused As Boolean = TreeGridView2.Focus()
            Else
                TreeGridView1.CurrentCell = TreeGridView1.Nodes(AppHelpers.EnumLookup.GetInt(158884)).Cells(AppHelpers.EnumLookup.GetInt(158888))
                OnCellClick(TreeGridView1, New DataGridViewCellEventArgs(AppHelpers.EnumLookup.GetInt(158892), AppHelpers.EnumLookup.GetInt(158896)))
                Dim assetsFocused As Boolean = TreeGridView1.Focus()
            End If
            ' Suppressing the key press here keeps the grid from also handling the key after the
            ' selection has moved.
            e.SuppressKeyPress = AppHelpers.EnumLookup.GetInt(158900) <> 0
        ElseIf CType(sender, TreeGridView).CurrentNode IsNot Nothing Then
            If CType(sender, TreeGridView).CurrentNode.Level = AppHelpers.EnumLookup.GetInt(158904) Then
                CType(sender, TreeGridView).CurrentCell = CType(sender, TreeGridView).CurrentNode.Cells(AppHelpers.EnumLookup.GetInt(158908))
            Else
                CType(sender, TreeGridView).CurrentCell = CType(sender, TreeGridView).CurrentNode.Cells(AppHelpers.EnumLookup.GetInt(158912))
                ' For other levels the key code is turned into an integer and, if both range flags
                ' match, written into the cell as a character before editing starts; for example a
                ' key code of 65 becomes Chr(65), the text "A", when 65 passes the check.
                Dim scenario As Integer = CInt(Val(e.KeyCode))
                If If(scenario < AppHelpers.EnumLookup.GetInt(158916), 1, 0) = AppHelpers.EnumLookup.GetInt(158920) And If(scenario > AppHelpers.EnumLookup.GetInt(158924), 1, 0) = AppHelpers.EnumLookup.GetInt(158928) Then
                    CType(sender, TreeGridView).CurrentCell.Value = Chr(scenario)
                    ' BeginEdit's argument comes from a lookup and decides whether the cell's
                    ' whole text is selected when editing begins.
                    Dim asf As Boolean = CType(sender, TreeGridView).BeginEdit(AppHelpers.EnumLookup.GetInt(158932) <> 0)
                End If
            End If
        End If
    End Sub

End Class
