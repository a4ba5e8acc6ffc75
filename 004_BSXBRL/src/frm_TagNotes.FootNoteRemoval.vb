' Context-menu handlers on the tag-notes form that set or blank a footnote description for the
' node selected in CalendarTree, plus one that deletes the node's stored images and tables. The
' footnote handlers share one flow: prefill frm_AddFootNote, show it and then Frm_Opacity as child
' dialogs, and read the form's footnte field. They then write footnte into every row of the
' DataTable in the node's Tag(1) and queue one delete row and one insert row per source row.
' saveSelectedNode and a font change on the node follow. RefreshTagData runs two stored procedures
' remotely, reloads the IMAGES and TABLES tables of TagData, and blanks descriptions in the node's
' other tag tables.
Imports AxOWC11
Imports AdvancedDataGridView
Imports RemoteClass
Imports App

Partial Public Class frm_TagNotes
    Inherits System.Windows.Forms.Form

#Region "Context Menu"
    Public Delegate Sub DoProcess()
    ''' <summary>
    ''' The prefill reads Rows(0) of the node's Tag(1) table, so an empty table throws there and the
    ''' empty Catch ends the handler with nothing queued. Unlike the two handlers below, this one
    ''' continues when footnte is blank: it writes "" into every row and restores the regular font.
    ''' </summary>
    Private Sub AddFootNote3(ByVal e As System.Object, ByVal f As System.EventArgs)
        Try
            FormRegistry.AddFootNoteForm = New frm_AddFootNote
            FormRegistry.AddFootNoteForm.TextBox1.Text = SessionState.Clean(CType(CalendarTree.CurrentNode.Tag(1), DataTable).Rows(0)("DDESCRIPTION"))
            FormCont.ShowDialogChild(FormRegistry.AddFootNoteForm, True)
            FormRegistry.OpacityForm = New Frm_Opacity
            Frm_Opacity.FormType = "DDESCRIPTION"
            Dim x As DialogResult = FormCont.ShowDialogChild(FormRegistry.OpacityForm)
            ' The delete row holds the node id from Tag(0), passed through Val so a non-numeric id
            ' becomes 0, and an empty second column. It is added before any insert rows.
            Dim del As DataRow = PrevDtDel.Rows.Add(Val(CalendarTree.CurrentNode.Tag(0)), "")
            Dim DTr As DataRow
            For Each DTr In CType(CalendarTree.CurrentNode.Tag(1), DataTable).Rows
                DTr("DDESCRIPTION") = footnte

                ' Insert row columns are 0, resource id, balance-sheet row number, column, line,
                ' line root and the footnote. CLng throws on a non-numeric row number, which ends
                ' the loop with earlier rows already changed.
                Dim row As DataRow = Prevdt.Rows.Add(0, Val(DTr("DRESOURCEID")), CLng(SessionState.Clean(DTr("DBALANCESHEETROWNUM"))), SessionState.Clean(DTr("DCOLUMNNUM")), SessionState.Clean(DTr("DLINENUM")), SessionState.Clean(DTr("DLINEROOTNUM")), footnte)
            Next
            saveSelectedNode()
            ' A non-blank footnote marks the node with the modified font, and a blank one resets
            ' it to the regular font.
            If Trim(footnte) <> "" Then
                SetModifiedFont(CalendarTree.CurrentNode, 0)
            Else
                SetRegularFontSpecific(CalendarTree.CurrentNode, 0)

            End If
        Catch ex As Exception
        End Try
    End Sub
#End Region
#Region "Context Menu2"

    ''' <summary>
    ''' The prefill comes from the current spreadsheet cell rather than the node's table, and the
    ''' active sheet is unprotected first. If footnte is blank after the dialogs, neither the node
    ''' nor the queue tables change.
    ''' </summary>
    Private Sub RemoveFootNote(ByVal e As Object, ByVal f As EventArgs) Handles RemoveFootNoteToolStripMenuItem.Click
        Try
            AxUnprotectAllSheet(AxSpreadsheet1.ActiveSheet)
            FormRegistry.AddFootNoteForm = New frm_AddFootNote
            FormRegistry.AddFootNoteForm.TextBox1.Text = SessionState.Clean(getCurrentCellNameValue())
            FormCont.ShowDialogChild(FormRegistry.AddFootNoteForm, True)
            FormRegistry.OpacityForm = New Frm_Opacity
            Frm_Opacity.FormType = "DDESCRIPTION"
            Dim x As DialogResult = FormCont.ShowDialogChild(FormRegistry.OpacityForm)
            If Trim(Me.footnte) <> "" Then
                ' Rows go to DtDel and TagTable, whereas RemovePreviousFootNote uses PrevDtDel and
                ' Prevdt. The row layout is the same in both.
                Dim del As DataRow = DtDel.Rows.Add(Val(CalendarTree.CurrentNode.Tag(0)), "")
                Dim DTr As DataRow
                For Each DTr In CType(CalendarTree.CurrentNode.Tag(1), DataTable).Rows
                    DTr("DDESCRIPTION") = footnte
                    Dim row As DataRow = TagTable.Rows.Add(0, Val(DTr("DRESOURCEID")), CLng(SessionState.Clean(DTr("DBALANCESHEETROWNUM"))), SessionState.Clean(DTr("DCOLUMNNUM")), SessionState.Clean(DTr("DLINENUM")), SessionState.Clean(DTr("DLINEROOTNUM")), footnte)
                Next
                saveSelectedNode()
                SetModifiedFont(CalendarTree.CurrentNode, 0)
            End If
        Catch ex As Exception
        End Try
    End Sub
#End Region
#Region "Context Menu3"

    ''' <summary>
    ''' Follows the same flow as RemoveFootNote but writes to the Prev tables. It has no Handles
    ''' clause, so no menu click is attached to it here.
    ''' </summary>
    Private Sub RemovePreviousFootNote(ByVal e As Object, ByVal f As EventArgs)
        Try
            AxUnprotectAllSheet(AxSpreadsheet1.ActiveSheet)
            FormRegistry.AddFootNoteForm = New frm_AddFootNote
            FormRegistry.AddFootNoteForm.TextBox1.Text = SessionState.Clean(getCurrentCellNameValue())
            FormCont.ShowDialogChild(FormRegistry.AddFootNoteForm, True)
            FormRegistry.OpacityForm = New Frm_Opacity
            Frm_Opacity.FormType = "DDESCRIPTION"
            Dim x As DialogResult = FormCont.ShowDialogChild(FormRegistry.OpacityForm)
            If Trim(Me.footnte) <> "" Then
                Dim del As DataRow = PrevDtDel.Rows.Add(Val(CalendarTree.CurrentNode.Tag(0)), "")
                Dim DTr As DataRow
                For Each DTr In CType(CalendarTree.CurrentNode.Tag(1), DataTable).Rows
                    DTr("DDESCRIPTION") = footnte
                    Dim row As DataRow = Prevdt.Rows.Add(0, Val(DTr("DRESOURCEID")), CLng(SessionState.Clean(DTr("DBALANCESHEETROWNUM"))), SessionState.Clean(DTr("DCOLUMNNUM")), SessionState.Clean(DTr("DLINENUM")), SessionState.Clean(DTr("DLINEROOTNUM")), footnte)
                Next
                saveSelectedNode()
                SetModifiedFont(CalendarTree.CurrentNode, 0)
            End If
        Catch ex As Exception
        End Try
    End Sub
#End Region
#Region "Delete Image and Table context"
    ''' <summary>
    ''' Does nothing unless NodeHasRecords is true for the selected node. The two procedures run in
    ''' order, images first and then tables, and each one is preceded by an identical InitialiseConn
    ''' call.
    ''' </summary>
    Private Sub RefreshTagData(ByVal e As System.Object, ByVal f As System.EventArgs)
        Dim cmd As OleDbCommand
        If NodeHasRecords(CalendarTree.CurrentNode) Then
            cmd = createcmd()
            cmd.CommandText = bsxbrlfunctions.AppendStDeleteImages(CalendarTree.CurrentNode.Tag(0))
            cmd.CommandType = CommandType.StoredProcedure
            _remoteServer.InitialiseConn(AppSettings.Connection, AppSettings.ConnectionString & AppSettings.CompanyId & commonClass.ConstFiles, createfiles, 3)
            ' Because = binds tighter than And, the message appears when the result is not 1 or
            ' ConnectionStatus is non-blank. Execution continues to the next step in either case.
            If Not CBool(_remoteServer.ExecuteNonQueryNew(AppSettings.Connection, DbQuery(cmd), AppSettings.ConnectionStatus, Nothing) = 1 And Trim(AppSettings.ConnectionStatus) = "") Then
                Dim x As System.Windows.Forms.DialogResult = MessageBox.Show(AppSettings.ConnectionStatus)
            End If
            ' The same command object is reused, and only its text and type are set again.
            cmd.CommandText = bsxbrlfunctions.AppendStDeleteTables(CalendarTree.CurrentNode.Tag(0))
            cmd.CommandType = CommandType.StoredProcedure
            _remoteServer.InitialiseConn(AppSettings.Connection, AppSettings.ConnectionString & AppSettings.CompanyId & commonClass.ConstFiles, createfiles, 3)
            If Not CBool(_remoteServer.ExecuteNonQueryNew(AppSettings.Connection, DbQuery(cmd), AppSettings.ConnectionStatus, Nothing) = 1 And Trim(AppSettings.ConnectionStatus) = "") Then
                Dim x As System.Windows.Forms.DialogResult = MessageBox.Show(AppSettings.ConnectionStatus)
            End If
            ' Each table is cleared before its reload, which drops the local copies of the rows
            ' removed by the procedures.
            TagData.Tables("IMAGES").Rows.Clear()
            _remoteServer.InitialiseConn(AppSettings.Connection, AppSettings.ConnectionString & AppSettings.CompanyId & commonClass.ConstFiles, createfiles, 3)
            _remoteServer.GetDataSet(AppSettings.Connection, bsxbrlfunctions.AppendStImagesDataset, AppSettings.ConnectionStatus, TagData, "IMAGES")
            TagData.Tables("TABLES").Rows.Clear()
            _remoteServer.InitialiseConn(AppSettings.Connection, AppSettings.ConnectionString & AppSettings.CompanyId & commonClass.ConstFiles, createfiles, 3)
            _remoteServer.GetDataSet(AppSettings.Connection, bsxbrlfunctions.AppendStTablesDataset, AppSettings.ConnectionStatus, TagData, "TABLES")
            Try
                ' Tag items 2 and 3 are blanked in separate Try blocks, so a missing or non-table
                ' item at one index does not stop the other from being cleared.
                For Each DTr As DataRow In CType(CType(CalendarTree.CurrentNode.Tag, ArrayList)(2), DataTable).Rows
                    DTr("DDESCRIPTION") = ""
                Next
            Catch ex As Exception
            End Try
            Try
                For Each DTr As DataRow In CType(CType(CalendarTree.CurrentNode.Tag, ArrayList)(3), DataTable).Rows
                    DTr("DDESCRIPTION") = ""
                Next
            Catch ex As Exception
            End Try
            SetRegularFont(CalendarTree.CurrentNode)
        End If
    End Sub
#End Region
    ''' <summary>
    ''' The body is empty and there is no Handles clause, so the event args are left as they were.
    ''' </summary>
    Private Sub CellErrorTextNeeded(ByVal e As Object, ByVal f As DataGridViewCellErrorTextNeededEventArgs)
    End Sub
End Class
