' Checks tree nodes against their tagged layout and manages the offset, label-column and rounding
' settings that check depends on. LoadTagData writes AfterColumn, AfterRow, LabelCol and
' LvlOfRounding back to TEMP_NKN and USYS_CONFIG, then refills TagTable2 and NoteTable.
' LoadSettings reads those tables to set the same fields. IsNodeValid subtracts the AfterRow and
' AfterColumn offsets from a node's last location to form an index key, so the settings must be
' loaded before nodes are checked. The tree's expand and collapse handlers rebuild the row lookup
' and recompute sums after each change.
Imports System.Data
Imports System.Data.OleDb
Imports System.Drawing.Printing
Imports System.Runtime.InteropServices


Partial Public Class frm_TagNotes
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Treats a node's Tag as a DataTable whose first row holds PRESENTATION_ORDER. A node passes
    ''' when that order equals its row count and the shifted key of its last row is itself present
    ''' as an INDEX_VALUE in the same table.
    ''' </summary>
    Private Function IsNodeValid(ByVal iNodeLvl As Integer) As Boolean
        Dim iStr As String
        Dim iTmp As AdvancedDataGridView.TreeGridNode

        ' If GetNode finds nothing for this level, the tree's current node is checked instead.
        ' That node must not be Nothing, because the code below dereferences it without a guard.
        iTmp = GetNode(iNodeLvl, Nothing)

        If iTmp Is Nothing Then
            iTmp = CalendarTree.CurrentNode
        End If

        If Cmb_SelectYear.SelectedIndex = 0 Then

            ' The Tag's first row must exist here, since Rows(0) is read with no guard. VB's And
            ' evaluates both comparisons even when the first is false.
            If (iTmp.Tag.Rows(0).Item("PRESENTATION_ORDER") > 0) And (CInt(iTmp.Tag.Rows(0).Item("PRESENTATION_ORDER")) = iTmp.Tag.Rows.Count) Then
                iStr = CStr(iTmp.Tag.Rows(CInt(iTmp.Tag.Rows.Count) - 1).Item("LOCATION"))
                ' Keeps everything after the first RName_Root.Length characters, removing the root
                ' prefix from the location.
                iStr = Strings.Right(iStr, Len(iStr) - RName_Root.Length)

                ' The row and column numbers are shifted back by the loaded offsets. For example,
                ' parsed values 12, 4 and 2 with AfterRow 2 and AfterColumn 1 give the key
                ' "R10C3T2".
                iStr = "R" & CStr(ParseNumberBeforeMarker(iStr) - AfterRow) & "C" & CStr(ParseNumberBetweenMarkers(iStr) - AfterColumn) & "T" & CStr(ParseNumberAfterMarker(iStr))

                If iTmp.Tag.Select(INDEX_VALUE & " IN ('" & iStr & "')").Length > 0 Then
                    IsNodeValid = True
                Else
                    IsNodeValid = False
                End If

            Else
                ' The order must be 0 and also equal to the row count.
                If (iTmp.Tag.Rows(0).Item("PRESENTATION_ORDER") = 0) And (CInt(iTmp.Tag.Rows(0).Item("PRESENTATION_ORDER")) = iTmp.Tag.Rows.Count) Then
                    IsNodeValid = True
                Else
                    IsNodeValid = False
                End If
            End If

        Else

            ' Computes the same result as the year-0 branch, written as a single assignment
            ' followed by the key lookup.
            IsNodeValid = (iTmp.Tag.Rows(0).Item("PRESENTATION_ORDER") > 0) And CInt(iTmp.Tag.Rows(0).Item("PRESENTATION_ORDER")) = iTmp.Tag.Rows.Count

            If IsNodeValid Then
                iStr = CStr(iTmp.Tag.Rows(CInt(iTmp.Tag.Rows.Count) - 1).Item("LOCATION"))
                iStr = Strings.Right(iStr, Len(iStr) - RName_Root.Length)

                iStr = "R" & CStr(ParseNumberBeforeMarker(iStr) - AfterRow) & "C" & CStr(ParseNumberBetweenMarkers(iStr) - AfterColumn) & "T" & CStr(ParseNumberAfterMarker(iStr))

                If iTmp.Tag.Select(INDEX_VALUE & " IN ('" & iStr & "')").Length > 0 Then
                    IsNodeValid = True
                Else
                    IsNodeValid = False
                End If
            Else
                IsNodeValid = (iTmp.Tag.Rows(0).Item("PRESENTATION_ORDER") = 0) And (CInt(iTmp.Tag.Rows(0).Item("PRESENTATION_ORDER")) = iTmp.Tag.Rows.Count)
            End If
        End If

    End Function

    Private Sub LoadSettings()
        Dim iDr As DataRow
        ' Only the first TEMP_NKN row is read. NKN holds the column offset, NKN1 the row offset
        ' and NKN2 the label column.
        iDr = TagTable2.Rows(0)
        AfterColumn = CInt(iDr.Item("NKN"))
        AfterRow = CInt(iDr.Item("NKN1"))
        LabelCol = CInt(iDr.Item("NKN2"))
        ' Val turns non-numeric text into 0, and a rounding level of 0 forces the dialog branch
        ' below.
        LvlOfRounding = Val(NoteTable.Rows(0).Item("Value").ToString)

        ' AutoFill stays on only when NKN6 is 3 and a positive rounding level is stored.
        If CInt(iDr.Item("NKN6")) = 3 And LvlOfRounding > 0 Then
            AutoFill = True
        Else
            ' AutoFill is cleared before the modal dialog opens. Settings are therefore saved and
            ' reloaded only if AutoFill is true once the dialog closes.
            AutoFill = False
            _isLoaded = True
            Dim i As New Frm_AutoFilDetaill
            i.ShowDialog()

            If AutoFill Then
                LoadTagData(1)
            End If

        End If

        ' A label column of 0 means none is configured. The last column index falls back to 1 and
        ' the user is prompted.
        If LabelCol = 0 Then
            _lastColumnIndex = 1
            MessageBox.Show("Please add order of Label & text,Label Column" & "?")
        End If


    End Sub
    ''' <summary>
    ''' Resolves EDGAR_REF through INDEX_VALUE in table 1, trying lk first and Lv second. A missing
    ''' row, an unconvertible value or a reference of 0 all count as no result, so the method
    ''' returns 0 when neither code yields a nonzero number.
    ''' </summary>
    Private Function LookupIdByCode(ByVal lk As String, ByVal Lv As String) As Integer

        Dim iSf As Integer = 0
        Dim iStr As String
        Try
            iStr = CStr(TagData.Tables(1).Select(INDEX_VALUE & " IN ('" & lk & "')")(0).Item("EDGAR_REF"))
            iSf = CInt(Val(iStr))

        Catch ex As Exception
            iSf = 0
        End Try
        If iSf = 0 Then
            Try
                iStr = CStr(TagData.Tables(1).Select(INDEX_VALUE & " IN ('" & Lv & "')")(0).Item("EDGAR_REF"))
                iSf = CInt(Val(iStr))

            Catch ex As Exception
                iSf = 0
            End Try

        End If
        Return iSf
    End Function

    ''' <summary>
    ''' Requires a row with this ID in table 6, because element (0) of the Select result is read
    ''' directly. The method then scans table 1 row by row for the same location.
    ''' </summary>
    Private Function HasMatchingRow(ByVal iLvl As Integer) As Boolean
        Dim iStr As String
        Dim iDr As DataRow()

        iStr = CStr(TagData.Tables(6).Select(coltext_ID & "='" & CStr(iLvl) & "'")(0).Item(col_Location))
        iDr = TagData.Tables(1).Select()
        For lc As Integer = 0 To iDr.Length - 1
            If iStr = iDr(lc).Item(coltext_location) Then
                HasMatchingRow = True
                Exit Function

            End If


        Next
        HasMatchingRow = False

    End Function
    ''' <summary>
    ''' When i is 1, the offsets and label column are saved along with the rounding level; any other
    ''' value saves only the rounding level. Every exception is swallowed, so a failed step leaves
    ''' the tables as they were.
    ''' </summary>
    Private Sub LoadTagData(ByVal i As Integer)
        Try
            Dim comm As OleDbDataAdapter = New OleDbDataAdapter
            Dim cmd As OleDbCommand = New OleDbCommand("", Connection)


            If (i = 1) Then

                ' Targets the TEMP_NKN row for the selected network URI and role ID, doubling
                ' single quotes in both.
                cmd.CommandText = "UPDATE TEMP_NKN SET " + " NKN2 = " & LabelCol & ",NKN1 = " & AfterRow & ",NKN = " & AfterColumn & " WHERE NKN5='" & Replace(SelectedCalculation.Network_URI, "'", "''") & "' AND NKN3='" & Replace(SelectedCalculation.Role_ID, "'", "''") & "'"
                cmd.CommandType = CommandType.Text
                _remoteServer.InitialiseConn(AppSettings.Connection, AppSettings.ConnectionString & AppSettings.CompanyId & ")", f_LogInfoWindowsUser(), 0)
                ' A message appears unless exactly one row was updated and the connection status
                ' is empty.
                If Not (_remoteServer.ExecuteNonQueryNew(AppSettings.Connection, cmd.CommandText, AppSettings.ConnectionStatus, Nothing) = 1 And AppSettings.ConnectionStatus = "") Then
                    MessageBox.Show(AppSettings.ConnectionStatus)
                End If

                cmd.CommandText = "UPDATE USYS_CONFIG SET VALUE = '" & LvlOfRounding & "' WHERE KEY='LEVEL_ROUNDING'"
                cmd.CommandType = CommandType.Text
                _remoteServer.InitialiseConn(AppSettings.Connection, AppSettings.ConnectionString & AppSettings.CompanyId & ")", f_LogInfoWindowsUser(), 0)
                If Not (_remoteServer.ExecuteNonQueryNew(AppSettings.Connection, cmd.CommandText, AppSettings.ConnectionStatus, Nothing) = 1 And AppSettings.ConnectionStatus = "") Then
                    MessageBox.Show(AppSettings.ConnectionStatus)
                End If
            Else



                cmd.CommandText = "UPDATE USYS_CONFIG SET VALUE = '" & LvlOfRounding & "'  WHERE KEY='LEVEL_ROUNDING'"
                cmd.CommandType = CommandType.Text
                _remoteServer.InitialiseConn(AppSettings.Connection, AppSettings.ConnectionString & AppSettings.CompanyId & ")", f_LogInfoWindowsUser(), 0)
                If Not (_remoteServer.ExecuteNonQueryNew(AppSettings.Connection, cmd.CommandText, AppSettings.ConnectionStatus, Nothing) = 1 And AppSettings.ConnectionStatus = "") Then
                    MessageBox.Show(AppSettings.ConnectionStatus)
                End If

            End If
            cmd.CommandText = "Select * FROM TEMP_NKN "
            TagTable2 = New DataTable
            _remoteServer.InitialiseConn(AppSettings.Connection, AppSettings.ConnectionString & AppSettings.CompanyId & ")", f_LogInfoWindowsUser(), 0)
            _remoteServer.GetDataTable(AppSettings.Connection, "Select * FROM TEMP_NKN ", AppSettings.ConnectionStatus, TagTable2, "Method")


            cmd.CommandText = "Select Value FROM USYS_CONFIG ORDER BY KEY"
            NoteTable = New DataTable
            _remoteServer.InitialiseConn(AppSettings.Connection, AppSettings.ConnectionString & AppSettings.CompanyId & ")", f_LogInfoWindowsUser(), 0)
            ' LoadSettings uses this table's first row as the rounding level, so the result relies
            ' on the key ordering applied here.
            _remoteServer.GetDataTable(AppSettings.Connection, "Select Value FROM USYS_CONFIG ORDER BY KEY", AppSettings.ConnectionStatus, NoteTable, "Method")

            CloseDBCommand(Connection)
        Catch ex As Exception
        End Try
    End Sub

    Private Sub OnTreeCollapsed(sender As Object, e As AdvancedDataGridView.CollapsedEventArgs) Handles CalendarTree.NodeCollapsed
        BuildRowLookup()
        get_CalSum(CalendarTree)
    End Sub


    ''' <summary>
    ''' _startRow works as a guard: a nested expansion that fires while the loop runs skips the
    ''' highlighting pass and clears the flag.
    ''' </summary>
    Private Sub OnTreeExpanded(sender As Object, e As AdvancedDataGridView.ExpandedEventArgs) Handles CalendarTree.NodeExpanded
        BuildRowLookup()
        If _startRow = 0 Then
            _startRow = 1
            For Each iTmpNode As AdvancedDataGridView.TreeGridNode In e.Node.Nodes
                Dim iTmp As Integer
                iTmp = String.Compare(Trim(CStr(iTmpNode.Cells(Cell_Col).Value)), UCase(MenuItem_Formula), False)
                If (HasScheduleLink(iTmpNode) Or IsSubScheduleNode(iTmpNode)) Then
                    Try
                        ' Highlights by the child's PRESENTATION_ORDER. A child whose Tag lacks
                        ' that row is skipped silently.
                        ApplyNodeHighlight(CInt(iTmpNode.Tag.Rows(0).Item("PRESENTATION_ORDER")))
                    Catch ex As Exception
                    End Try
                End If

            Next
            _startRow = 0
        Else
            _startRow = 0
        End If
        get_CalSum(CalendarTree)
    End Sub


End Class
