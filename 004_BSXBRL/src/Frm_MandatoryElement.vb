' Lets the user mark data fields as mandatory or optional. On construction and after every change,
' `OpenLinkBase` pulls a fresh `DataSet` from the remote server into `DtLinkBase`, and
' `LoadMandatoryElement` fills `Grd_TableName` with elements from its "Constants" table.
' Double-clicking an element fills `Grd_Lineitems` with its fields, walking child tables
' recursively when the encoding is "2016". Clicking the first column of a field row makes
' `AddItem` write `Mandatory` = 1 or 0 to `Fieldentry`, then reload the dataset and the element
' grid. Ctrl+F opens a shared search form for encodings "2017" and "2018".
Imports App

Public Class Frm_MandatoryElement

    ''' <summary>
    ''' Snapshot of the server data that every loader reads. `OpenLinkBase` replaces it wholesale,
    ''' so any grid filled earlier may show stale rows until it is reloaded.
    ''' </summary>
    Dim DtLinkBase As DataSet
    ''' <summary>
    ''' One remote connection object serves both reads and updates; `InitialiseConn` is called again
    ''' before each use with the arguments that use needs.
    ''' </summary>
    Dim oRemote As RemoteClass.RemoteServer = New RemoteClass.RemoteServer


    Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Call OpenLinkBase()

    End Sub
    ''' <summary>
    ''' Reconnects using the report subtitle and the report file name joined to the input file, then
    ''' replaces `DtLinkBase` with the search data. On failure the new empty `DataSet` stays in
    ''' place, so the later `Tables("Constants")` lookups fail inside their own `Try` blocks and
    ''' show a message.
    ''' </summary>
    Private Sub OpenLinkBase()
        Try
            DtLinkBase = New DataSet
            oRemote.InitialiseConn(AppSettings.ReportSubtitle, AppSettings.ReportFileName & AppSettings.InputFile, Application.StartupPath, 0)
            DtLinkBase = oRemote.GetSearchData(AppSettings.ReportSubtitle, AppSettings.LastMessage)
        Catch ex As Exception
            Dim bResult = MessageBox.Show("Error : " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds `Grd_TableName`. It chooses which mandatory flag column filters the rows and which
    ''' column supplies each row's display text.
    ''' </summary>
    Private Sub LoadMandatoryElement()
        Try
            Dim TableName As String = "", ColumnName As String = ""
            Grd_TableName.Rows.Clear()
            ' For encoding "2016" only typed elements exist. The static option is hidden, typed is
            ' forced and moved to the vacated spot, and the `cLabel` column supplies the display
            ' text instead of "TableName".
            If AppSettings.Encoding = "2016" Then
                RadBtn_StaticTbl.Visible = False
                RadBtn_Typed.Checked = True
                RadBtn_Typed.Location = New Point(12, 1)
                ColumnName = "MandatoryTyped"
                TableName = cLabel
            Else
                If RadBtn_StaticTbl.Checked Then
                    ColumnName = "MandatoryStatic"
                Else
                    ColumnName = "MandatoryTyped"
                End If
                TableName = "TableName"
            End If
            ' Calls the `String` overload first, so its matching rows are imported into
            ' `Tables(0)` before the element grid is filled.
            LoadMandatoryElement(ColumnName)
            ' The filter expression is the flag column's name alone, so only rows whose flag
            ' evaluates to true are returned, ordered by `TB_index`.
            For Each dw As DataRow In DtLinkBase.Tables("Constants").Select(ColumnName, "TB_index")
                Dim rowIndex As Integer = Grd_TableName.Rows.Add()
                Dim DgvRow As DataGridViewRow = Grd_TableName.Rows(Grd_TableName.Rows.Count - 1)
                DgvRow.Cells(DataGridViewTextBoxColumn5.Index).Value = dw(TableName)
                DgvRow.Tag = New ArrayList
                ' The cell `Tag` carries "FieldValue|Name". The double-click handler splits it on
                ' '|' to rebuild its TableID/FieldName lookup.
                DgvRow.Cells(DataGridViewTextBoxColumn5.Index).Tag = dw("FieldValue") & "|" & dw(cName)
            Next
        Catch ex As Exception
            Dim Result As MsgBoxResult = MsgBox(ex.Message, MsgBoxStyle.OkOnly)
        End Try
    End Sub

    ''' <summary>
    ''' Selects rows matching the filter `wSQL` and keeps those whose normalised allowed-content
    ''' text contains one of a set of keys. It then imports the kept rows into the dataset's first
    ''' table.
    ''' </summary>
    Private Sub LoadMandatoryElement(ByRef wSQL As String)
        Try
            Dim dicChild As New ArrayList
            If AppSettings.Encoding = "2016" Then
                For Each dw As DataRow In DtLinkBase.Tables("Constants").Select(wSQL)
                    ' The raw `AllowedContent` value is cleaned and mapped to its role display
                    ' name before matching, so the keys are compared against display names, not
                    ' stored codes.
                    Dim AllowedContent As String = FormRegistry.MainForm.GetRoleDisplayName(SessionState.Clean(dw("AllowedContent")))
                    ' When the normalised footer text is "2016", only the `cDEI` key counts.
                    ' Otherwise a row matches if any listed key occurs. Because `Or` is not
                    ' short-circuiting, every `Contains` test runs for every row.
                    If TextNormalizer.Normalize(AppSettings.FooterText) = "2016" Then
                        If StringConverter2.AsString(TextNormalizer.Normalize(AllowedContent)).Contains(TextNormalizer.NormalizeKey(cDEI)) Then
                            dicChild.Add(dw)
                        End If
                    ElseIf StringConverter2.AsString(TextNormalizer.Normalize(AllowedContent)).Contains(TextNormalizer.NormalizeKey(cSoCe)) _
                        Or StringConverter2.AsString(TextNormalizer.Normalize(AllowedContent)).Contains(TextNormalizer.NormalizeKey(cSoCl)) _
                        Or StringConverter2.AsString(TextNormalizer.Normalize(AllowedContent)).Contains(TextNormalizer.NormalizeKey(cSoCOtherComp)) _
                        Or StringConverter2.AsString(TextNormalizer.Normalize(AllowedContent)).Contains(TextNormalizer.NormalizeKey(cSoNiAccount)) _
                        Or StringConverter2.AsString(TextNormalizer.Normalize(AllowedContent)).Contains(TextNormalizer.NormalizeKey(cSoFP)) _
                        Or StringConverter2.AsString(TextNormalizer.Normalize(AllowedContent)).Contains(TextNormalizer.NormalizeKey(cSoF)) _
                        Or StringConverter2.AsString(TextNormalizer.Normalize(AllowedContent)).Contains(TextNormalizer.NormalizeKey(cSoCFDi)) _
                        Or StringConverter2.AsString(TextNormalizer.Normalize(AllowedContent)).Contains(TextNormalizer.NormalizeKey(cSoCOtherComp)) _
                        Or StringConverter2.AsString(TextNormalizer.Normalize(AllowedContent)).Contains(TextNormalizer.NormalizeKey(cSoCFIn)) _
                        Or StringConverter2.AsString(TextNormalizer.Normalize(AllowedContent)).Contains(TextNormalizer.NormalizeKey(cSoCFOp)) _
                        Or StringConverter2.AsString(TextNormalizer.Normalize(AllowedContent)).Contains(TextNormalizer.NormalizeKey(cSoCFo)) _
                        Or StringConverter2.AsString(TextNormalizer.Normalize(AllowedContent)).Contains(TextNormalizer.NormalizeKey(cSodtWTaxation)) _
                        Or StringConverter2.AsString(TextNormalizer.Normalize(AllowedContent)).Contains(TextNormalizer.NormalizeKey(cSoNIBeforeAppointOfL)) Then
                        dicChild.Add(dw)
                    End If
                Next
            Else
                ' Same filter as the "2016" branch above, except the final test. Here a row also
                ' matches when its `cLabel` text contains the `cDocument` key, instead of testing
                ' for `cSoNIBeforeAppointOfL`.
                For Each dw As DataRow In DtLinkBase.Tables("Constants").Select(wSQL)
                    Dim AllowedContent As String = FormRegistry.MainForm.GetRoleDisplayName(SessionState.Clean(dw("AllowedContent")))
                    If TextNormalizer.Normalize(AppSettings.FooterText) = "2016" Then
                        If StringConverter2.AsString(TextNormalizer.Normalize(AllowedContent)).Contains(TextNormalizer.NormalizeKey(cDEI)) Then
                            dicChild.Add(dw)
                        End If
                    ElseIf StringConverter2.AsString(TextNormalizer.Normalize(AllowedContent)).Contains(TextNormalizer.NormalizeKey(cSoCe)) _
                        Or StringConverter2.AsString(TextNormalizer.Normalize(AllowedContent)).Contains(TextNormalizer.NormalizeKey(cSoCl)) _
                        Or StringConverter2.AsString(TextNormalizer.Normalize(AllowedContent)).Contains(TextNormalizer.NormalizeKey(cSoCOtherComp)) _
                        Or StringConverter2.AsString(TextNormalizer.Normalize(AllowedContent)).Contains(TextNormalizer.NormalizeKey(cSoNiAccount)) _
                        Or StringConverter2.AsString(TextNormalizer.Normalize(AllowedContent)).Contains(TextNormalizer.NormalizeKey(cSoFP)) _
                        Or StringConverter2.AsString(TextNormalizer.Normalize(AllowedContent)).Contains(TextNormalizer.NormalizeKey(cSoF)) _
                        Or StringConverter2.AsString(TextNormalizer.Normalize(AllowedContent)).Contains(TextNormalizer.NormalizeKey(cSoCFDi)) _
                        Or StringConverter2.AsString(TextNormalizer.Normalize(AllowedContent)).Contains(TextNormalizer.NormalizeKey(cSoCOtherComp)) _
                        Or StringConverter2.AsString(TextNormalizer.Normalize(AllowedContent)).Contains(TextNormalizer.NormalizeKey(cSoCFIn)) _
                        Or StringConverter2.AsString(TextNormalizer.Normalize(AllowedContent)).Contains(TextNormalizer.NormalizeKey(cSoCFOp)) _
                        Or StringConverter2.AsString(TextNormalizer.Normalize(AllowedContent)).Contains(TextNormalizer.NormalizeKey(cSoCFo)) _
                        Or StringConverter2.AsString(TextNormalizer.Normalize(AllowedContent)).Contains(TextNormalizer.NormalizeKey(cSodtWTaxation)) _
                        Or StringConverter2.AsString(TextNormalizer.Normalize(SessionState.Clean(dw(cLabel)))).Contains(TextNormalizer.NormalizeKey(cDocument)) Then
                        dicChild.Add(dw)
                    End If
                Next
            End If
            ' Rows are collected first and imported afterwards, so the table being read by
            ' `Select` is not appended to while it is being enumerated.
            For Each dw As DataRow In dicChild
                DtLinkBase.Tables(0).ImportRow(dw)
            Next
        Catch ex As Exception
            Dim Result As MsgBoxResult = MsgBox(ex.Message, MsgBoxStyle.OkOnly)
        End Try

    End Sub

    ''' <summary>
    ''' Saves the mandatory flag of one field row to the server.
    ''' </summary>
    Private Sub AddItem(ByVal DgvRow As DataGridViewRow)
        Try
            Dim ReturnMsgNumFromServer As Integer = 0
            ' Reconnects with the report folder rather than the file path `OpenLinkBase` uses.
            oRemote.InitialiseConn(AppSettings.ReportSubtitle, AppSettings.ReportFolder, Application.StartupPath, 0)
            If Grd_Lineitems.Rows.Count > 0 Then
                ' `EditedFormattedValue` is read instead of `Value` because the click that
                ' triggered this has not yet committed the checkbox. Ticked writes `Mandatory` =
                ' 1; unticked writes 0.
                If DgvRow.Cells(clm_Add1.Index).EditedFormattedValue = True Then
                    ' Label and Name are embedded as literals with each single quote doubled. For
                    ' example, the label O'Neil becomes 'O''Neil', so the quote cannot end the
                    ' literal early.
                    Dim strInsertQuery As String = "UPDATE Fieldentry SET Mandatory = 1 WHERE Label = '" & Replace(SessionState.Clean(DgvRow.Cells(clm_Nme1.Index).Value), "'", "''") & "' AND Name = '" & Replace(SessionState.ToStr(DgvRow.Cells(Clm_Id.Index).Value), "'", "''") & "'"
                    ReturnMsgNumFromServer = CInt(oRemote.ExecuteNonQueryNew(AppSettings.ReportSubtitle, strInsertQuery, AppSettings.LastMessage, Nothing))
                    ' The update counts as successful only when the server reports more than zero
                    ' affected rows and leaves `LastMessage` empty. Anything else shows
                    ' `LastMessage` to the user.
                    If Not (ReturnMsgNumFromServer > 0 And StringConverter2.AsString(AppSettings.LastMessage) = "") Then
                        MsgBox(AppSettings.LastMessage)
                    End If
                Else
                    Dim strDELETEQuery As String = "UPDATE Fieldentry SET Mandatory = 0 WHERE Label = '" & Replace(SessionState.Clean(DgvRow.Cells(clm_Nme1.Index).Value), "'", "''") & "' AND Name = '" & Replace(SessionState.ToStr(DgvRow.Cells(Clm_Id.Index).Value), "'", "''") & "'"
                    ReturnMsgNumFromServer = CInt(oRemote.ExecuteNonQueryNew(AppSettings.ReportSubtitle, strDELETEQuery, AppSettings.LastMessage, Nothing))
                    If Not (ReturnMsgNumFromServer > 0 And StringConverter2.AsString(AppSettings.LastMessage) = "") Then
                        MsgBox(AppSettings.LastMessage)
                    End If
                End If
                ' Only a positive row count triggers a reload. Without it, `DtLinkBase` and the
                ' element grid would keep showing the old flag.
                If ReturnMsgNumFromServer > 0 Then
                    OpenLinkBase()
                    LoadMandatoryElement()
                End If
            End If

        Catch ex As Exception
            Dim Result As MsgBoxResult = MsgBox(ex.Message, MsgBoxStyle.OkOnly)
        End Try

    End Sub

    ''' <summary>
    ''' Finds the fields of the double-clicked element. Exceptions are swallowed, so a bad `Tag` or
    ''' a missing table simply leaves the field grid empty.
    ''' </summary>
    Private Sub Grd_TableName_MouseDoubleClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Grd_TableName.MouseDoubleClick
        Try
            Dim strText As String = SessionState.Clean(Grd_TableName.CurrentCell.Tag)
            Dim DelimiterTable = New Char() {CType("|", Char)}
            ' For a `Tag` of "12|Revenue", element 0 is "12" and element 1 is "Revenue". After
            ' normalisation they become the TableID and FieldName conditions of the query below.
            Dim aryElement As String() = strText.Split(DelimiterTable)
            Dim ElementName As String = SessionState.ToStr(CStr(Grd_TableName.CurrentCell.Value))
            Grd_Lineitems.Rows.Clear()
            If AppSettings.Encoding = "2016" Then
                Dim dtAppendix As DataTable = DtLinkBase.Tables("Constants")
                Dim query As String = "TableID='" & TextConverter.Normalize(aryElement(0)) & "' AND FieldName='" & TextConverter.Normalize(aryElement(1)) & "' "
                Dim dwAppendix() As DataRow = dtAppendix.Select(query, cRDor)
                If dwAppendix.Length > 0 Then
                    ' Only the first match, in `cRDor` order, is used. Its `cID` becomes the root
                    ' of the recursive field walk.
                    LoadToLineItemForMandatory(CInt(dwAppendix(0)(cID)))
                End If
            Else
                ' For other encodings the element's displayed text is passed on as a role prefix.
                LoadToLineItemForRole(ElementName)
            End If
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Lists every "Constants" row whose `RoleInfo` starts with the given name, ordered by
    ''' `FieldName`. Each row is tagged with that name in the table-name column.
    ''' </summary>
    Private Sub LoadToLineItemForRole(ByVal UINdoeName As String)
        Try
            Dim dwAppendix() As DataRow = DtLinkBase.Tables("Constants").Select("RoleInfo LIKE '" & SessionState.ToText(UINdoeName) & "%'", "FieldName")
            If dwAppendix.Length > 0 Then
                For i As Integer = 0 To dwAppendix.Length - 1
                    Dim rowIndex As Integer = Grd_Lineitems.Rows.Add()
                    Dim DgvRow As DataGridViewRow = Grd_Lineitems.Rows(Grd_Lineitems.Rows.Count - 1)
                    ' The add flag is compared as text. Only the exact string "True" ticks the
                    ' box; any other value leaves it unticked.
                    If SessionState.Clean(dwAppendix(i)(cAdd)) = "True" Then
                        DgvRow.Cells(clm_Add1.Index).Value = True
                    End If
                    DgvRow.Cells(clm_Nme1.Index).Value = StringConverter2.AsString(SessionState.Clean(dwAppendix(i)(cLabel)))
                    DgvRow.Cells(Clm_Id.Index).Value = StringConverter2.AsString(SessionState.Clean(dwAppendix(i)(cName)))
                    DgvRow.Cells(Clm_TableName.Index).Value = UINdoeName
                Next
            End If
        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Depth-first walk over the table tree. Rows whose TableID equals the given id are read in
    ''' `cRDor` order, and each one's `cID` is then used as the next TableID. The walk ends only
    ''' when the TableID/ID links contain no cycle.
    ''' </summary>
    Private Sub LoadToLineItemForMandatory(ByVal UINdoeName As Integer)
        Try
            Dim dwAppendix() As DataRow = DtLinkBase.Tables("Constants").Select("TableID=" & UINdoeName.ToString(), cRDor)
            If dwAppendix.Length > 0 Then
                For i As Integer = 0 To dwAppendix.Length - 1
                    ' Only rows whose data type equals `cXBRLTablePatternType` are shown. The
                    ' recursion below still runs for every row, so fields under non-matching rows
                    ' are found too and appear right after their ancestors.
                    If dwAppendix(i)(cDataType) = cXBRLTablePatternType Then
                        Dim rowIndex As Integer = Grd_Lineitems.Rows.Add()
                        Dim DgvRow As DataGridViewRow = Grd_Lineitems.Rows(Grd_Lineitems.Rows.Count - 1)
                        If SessionState.Clean(dwAppendix(i)(cAdd)) = "True" Then
                            DgvRow.Cells(clm_Add1.Index).Value = True
                        End If
                        DgvRow.Cells(clm_Nme1.Index).Value = StringConverter2.AsString(SessionState.Clean(dwAppendix(i)(cLabel)))
                        DgvRow.Cells(Clm_Id.Index).Value = StringConverter2.AsString(SessionState.Clean(dwAppendix(i)(cName)))
                        DgvRow.Cells(Clm_TableName.Index).Value = ""
                    End If
                    LoadToLineItemForMandatory(CInt(dwAppendix(i)(cID)))
                Next
            End If
        Catch ex As Exception
        End Try
    End Sub

    Private Sub RadBtn_Typed_Click(sender As Object, e As EventArgs) Handles RadBtn_Typed.Click
        Grd_Lineitems.Rows.Clear()
        OpenLinkBase()
        LoadMandatoryElement()
    End Sub

    Private Sub RadBtn_StaticTbl_Click(sender As Object, e As EventArgs) Handles RadBtn_StaticTbl.Click
        Grd_Lineitems.Rows.Clear()
        OpenLinkBase()
        LoadMandatoryElement()
    End Sub

    ''' <summary>
    ''' Runs once per request. It needs the auto-save flag set, a positive `DecimalPlaces` value
    ''' used as the target `TB_index`, and a non-empty element grid.
    ''' </summary>
    Public Sub LocateNode()

        Try
            ' `And` evaluates all three conditions even when an earlier one is false.
            If AppSettings.IsAutoSave And AppSettings.DecimalPlaces > 0 And Grd_TableName.Rows.Count > 0 Then
                Dim result As Integer = Interop.SetForegroundWindow(Me.Handle.ToInt32())
                ' The flag is cleared immediately after the window is brought to the front, so
                ' repeated calls do nothing until the flag is set again.
                AppSettings.IsAutoSave = False
                Dim oNodes As DataRow() = Nothing
                ' Encodings "2017" and "2018" keep their rows in "NonUITable"; every other
                ' encoding searches the `cTabConstants` table.
                If AppSettings.Encoding = "2017" Or AppSettings.Encoding = "2018" Then
                    oNodes = DtLinkBase.Tables("NonUITable").Select(" TB_index = " & AppSettings.DecimalPlaces.ToString())
                Else
                    oNodes = DtLinkBase.Tables(cTabConstants).Select(" TB_index = " & AppSettings.DecimalPlaces.ToString())
                End If
                If oNodes.Length > 0 Then

                    Dim x As String = ""
                    If x IsNot Nothing Then
                        LocateTreeNode(x, CStr(oNodes(0)(cLabel)))
                    End If
                End If
            End If
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Interprets the hierarchy as '&gt;'-separated child indexes. It walks them from last to
    ''' second, expanding the current node and moving to the child at that index; segment 0 is never
    ''' used. Steps are taken only while a current node is set, and errors are swallowed.
    ''' </summary>
    Private Sub LocateTreeNode(ByVal strHierarcy As String, ByVal value As String, Optional ByVal PreFound As Boolean = False, Optional ByVal isLast As Boolean = True)

        Try
            Dim myarrayTmp As Array = strHierarcy.Split(New Char() {">"c})
            Dim n As AdvancedDataGridView.TreeGridNode = Nothing
            For i As Integer = myarrayTmp.Length - 1 To 1 Step -1
                If StringConverter2.AsString(SessionState.Clean(myarrayTmp(i))) <> "" Then
                    If n IsNot Nothing Then
                        Dim bResult As Boolean = n.Expand()
                        n = n.Nodes(CInt(Val(myarrayTmp(i))))
                    End If
                End If
            Next
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' `=` binds tighter than `And`, so this is Control together with the F key. Only the "2017"
    ''' and "2018" encodings react.
    ''' </summary>
    Private Sub Frm_MandatoryElement_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If e.Control And e.KeyCode = Keys.F Then
            If AppSettings.Encoding = "2017" Or AppSettings.Encoding = "2018" Then
                ' A single search form is shared through `FormRegistry`. A new one is created,
                ' given the whole dataset, the clipboard text and the first table, and shown only
                ' when none exists or the existing one is hidden. Otherwise the visible one is
                ' brought forward.
                If FormRegistry.NewSelectNodeNew2017Form Is Nothing OrElse Not FormRegistry.NewSelectNodeNew2017Form.Visible Then
                    FormRegistry.NewSelectNodeNew2017Form = New Frm_NewSelectNodeNew2017
                    FormRegistry.NewSelectNodeNew2017Form.SendOption(DtLinkBase, Clipboard.GetText(), DtLinkBase.Tables(0), True, 0)
                    FormRegistry.NewSelectNodeNew2017Form.Show()
                Else
                    FormRegistry.NewSelectNodeNew2017Form.BringToFront()
                    Dim bResult As Boolean = FormRegistry.NewSelectNodeNew2017Form.Focus()
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Handles `CellClick`, not a mouse event. It reads the clicked position from the first
    ''' selected cell instead of the event arguments, and acts only on column index 0.
    ''' </summary>
    Private Sub Grd_Lineitems_CellMouseClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles Grd_Lineitems.CellClick
        If Grd_Lineitems.Rows.Count > 0 Then
            If Grd_Lineitems.SelectedCells(0).ColumnIndex = 0 Then
                Call AddItem(Grd_Lineitems.Rows(Grd_Lineitems.SelectedCells(0).RowIndex))
            End If
        End If
    End Sub

End Class
