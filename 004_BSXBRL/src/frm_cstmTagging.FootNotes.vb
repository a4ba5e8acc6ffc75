' Manages the taxonomy tree grid on the tagging form. When a node expands, each child gets a
' background colour from lookups in in-memory DataTables and the `dt_taxonomy` table. Context
' actions insert rows into the remote `st_lawoption` table and then refresh. Footnote actions open
' a modal `frm_AddTrailFootNote` for the current node in Original or Current mode. After every
' footnote dialog the shared `FutNteFlg` is checked and reset, and the `taxonomy` table in
' `ModelDataSet` is reloaded from the server.
Imports RemoteClass
Imports WebControlCS
Imports System.Math
Imports WebControl
Imports unvell.ReoGrid


Partial Public Class frm_cstmTagging
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Colours only the direct children of the expanding node. A Structures match ends that child's
    ''' work with `Continue For`. The Try/Catch is per child, so a failing child keeps its current
    ''' colour and the loop goes on to the next one.
    ''' </summary>
    Private Sub OnNodeExpanding(ByVal e As Object, ByVal f As AdvancedDataGridView.ExpandingEventArgs) Handles tgv_Taxonomy.NodeExpanding
        For Each lst As AdvancedDataGridView.TreeGridNode In f.Node.Nodes
            Try
                ' `And` does not short-circuit, so `HasMatchingTagRow` runs even for leaf nodes.
                If HasMatchingTagRow(lst) And lst.HasChildren Then
                    lst.DefaultCellStyle.BackColor = frm2_StateLaw
                Else
                    lst.DefaultCellStyle.BackColor = frm2_Taxonomy
                End If
                Dim md_NewConcept As Boolean = True
                Dim cml() As DataRow = ModelDataSet.Tables("taxonomy").Select("Concept='" & CStr(cmb_Name.ItemData(cmb_Name.SelectedIndex)) & "' and Taxonomy='" & CStr(lst.Tag(0)) & "' and ActiveFlg='" & AppSettings.Original & "'")
                If Not md_NewConcept Then
                    ApplyCellStyles(lst)
                End If
                ' Only the first `dt_taxonomy` row whose ConceptID equals the node's first Tag
                ' element supplies linenumber and DimNo1.
                If dt_taxonomy.Select("ConceptID='" & CStr(lst.Tag(0)) & "'").Length > 0 Then
                    Dim cml_r As DataRow = dt_taxonomy.Select("ConceptID='" & CStr(lst.Tag(0)) & "'")(0)
                    ' A hyphen in cell 2 selects the lookup keyed on Concept. Otherwise cells 2
                    ' and 3 are joined into one ConceptID and DimNo1 is matched instead. For
                    ' example, "A-1" takes the first branch and "A1" takes the second.
                    If Trim(CStr(lst.Cells(2).Value)).Contains("-") Then
                        Dim cmlDt_2() As DataRow = ModelDataSet.Tables("").Select("ConceptID='" & Trim(lst.Cells(2).Value) & "' and ConceptID_actual = '" & Trim(cml_r.Item("linenumber")) & "' and Concept='" & Trim(cml_r.Item("")) & "'")
                        If cmlDt_2.Length > 0 Then
                            lst.DefaultCellStyle.BackColor = frm2_Structures
                            Continue For
                        End If
                    Else
                        Dim cmlDt_2() As DataRow = ModelDataSet.Tables("").Select("ConceptID='" & Trim(lst.Cells(2).Value) & "" & Replace(Trim(Trim(lst.Cells(3).Value)), "", "") & "' and ConceptID_actual = '" & Trim(cml_r.Item("linenumber")) & "' and DimNo1='" & Trim(cml_r.Item("DimNo1")) & "'")
                        If cmlDt_2.Length > 0 Then
                            lst.DefaultCellStyle.BackColor = frm2_Structures
                            Continue For
                        End If
                    End If
                End If
                If lst.DefaultCellStyle.BackColor = Color.Empty Then
                    Dim w As String = "" & GetPrimaryLabel(lst) & ""
                    Dim x As String = GetSecondaryLabel(lst)
                    ' Either label lookup finding a row is enough to set the colour.
                    Dim hasFootNote As Boolean = ModelDataSet.Tables("").Select("" & CStr(lst.Cells(0).Value) & "" & x & "'").Length > 0
                    If hasFootNote Or ModelDataSet.Tables("").Select("" & CStr(lst.Tag(0)) & "" & w & "'").Length > 0 Then
                        lst.DefaultCellStyle.BackColor = Color.Empty
                    End If
                End If
            Catch ex As Exception
            End Try
        Next
        ' Runs once after all children, even when some of them threw.
        ClearState()
    End Sub
    ''' <summary>
    ''' Stores the current node's first Tag element in `_filePath` and clears the status text.
    ''' Assumes a current node exists, because there is no null check here.
    ''' </summary>
    Private Sub CaptureSelectedText(ByVal e As Object, ByVal f As EventArgs)
        _filePath = CStr(tgv_Taxonomy.CurrentNode.Tag(0))
        StatusLabel.Text = ""
    End Sub
    Private Sub RefreshSelectedNode(ByVal e As Object, ByVal f As EventArgs)

        DeleteTagNode(tgv_Taxonomy.CurrentNode)
    End Sub
    ''' <summary>
    ''' Pairs taxonomy `f` with the node's concept id (`Tag(0)`) in one insert. Single quotes are
    ''' doubled so both values stay inside their SQL literals.
    ''' </summary>
    Private Sub SaveNewNode(ByVal e As AdvancedDataGridView.TreeGridNode, ByVal f As String)

        _remoteServer.InitialiseConn(AppSettings.Connection, AppSettings.ConnectionString & AppSettings.SourcePath, AppPaths2.az_dbPwd(), 0)

        Dim dml As String = "insert into st_lawoption (taxonomy,conceptid) values ('" & Replace(CStr(f), "'", "''") & "','" & Replace(CStr(e.Tag(0)), "'", "''") & "')"
        ' Counts as success when rows were affected or the connection status is empty. Only then
        ' are tag data refreshed and node rules applied. Otherwise the status is shown and cell 2
        ' is blanked.
        If CInt(_remoteServer.ExecuteNonQueryNew(AppSettings.Connection, dml, AppSettings.ConnectionStatus, Nothing)) > 0 Or CStr(AppSettings.ConnectionStatus) = "" Then
            RefreshTagData()
            ApplyNodeRules(e)
        Else
            Dim lst_r As DialogResult = MessageBox.Show(AppSettings.ConnectionStatus)
            e.Cells(2).Value = ""
        End If

    End Sub
    Private Sub DeleteSelectedNode(ByVal e As Object, ByVal f As EventArgs)

        ' The current cell is moved to column 4 before `SetState`, so that whatever reacts to the
        ' state sees that cell.
        tgv_Taxonomy.CurrentCell = tgv_Taxonomy.CurrentNode.Cells(4)
        SetState("MessageBox-Event-End")


    End Sub
    Private Sub AddNode(ByVal e As Object, ByVal f As EventArgs)

        ' Saves with an empty taxonomy. Cell 5 is cleared and `HandleNodeChanged` runs whether or
        ' not the insert succeeded.
        SaveNewNode(tgv_Taxonomy.CurrentNode, "")

        tgv_Taxonomy.CurrentNode.Cells(5).Value = ""

        HandleNodeChanged(tgv_Taxonomy.CurrentNode)
    End Sub
    Private Sub OnAddClick(ByVal e As Object, ByVal f As EventArgs)
        RemoveTagsFromSelection()

    End Sub

    ''' <summary>
    ''' Click and double-click share this action, guarded against having no current node.
    ''' </summary>
    Private Sub OnCurrentNodeClick(ByVal e As Object, ByVal f As EventArgs)
        If tgv_Taxonomy.CurrentNode IsNot Nothing Then
            ExpandWithNote(tgv_Taxonomy.CurrentNode)
        End If

    End Sub
    Private Sub OnCurrentNodeDoubleClick(ByVal e As Object, ByVal f As EventArgs)
        If tgv_Taxonomy.CurrentNode IsNot Nothing Then
            ExpandWithNote(tgv_Taxonomy.CurrentNode)
        End If

    End Sub
    ''' <summary>
    ''' The index is resolved by column name. Any failure, such as a missing column or parent,
    ''' returns an empty string instead of throwing.
    ''' </summary>
    Private Function GetParentCellText(ByVal e As AdvancedDataGridView.TreeGridNode) As String

        Try
            Dim dim1_item_idx As Integer = 9
            dim1_item_idx = tgv_Taxonomy.Columns("Dim1-Item").Index
            Return CStr((e.Parent.Cells(dim1_item_idx).Value))
        Catch ex As Exception
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Looks up DimNo1 from the first Original-flag taxonomy row for the node's concept. With no
    ''' row, it closes `MsgState` and refocuses the spreadsheet, then still opens the dialog with an
    ''' empty DimNo1.
    ''' </summary>
    Private Sub OpenTrailFootNoteNew(ByVal e As Object, ByVal f As EventArgs)

        Try

            Dim cml As String = ""
            If ModelDataSet.Tables("taxonomy").Select("Concept='" & CStr(tgv_Taxonomy.CurrentNode.Tag(0)) & "' and ActiveFlg='" & AppSettings.Original).Length > 0 Then
                cml = CStr(ModelDataSet.Tables("taxonomy").Select("Concept='" & CStr(tgv_Taxonomy.CurrentNode.Tag(0)) & "' and ActiveFlg='" & AppSettings.Original)(0).Item("DimNo1"))
            Else
                MsgState.close()
                Spreadsheet.Parent.Focus()
            End If
            FormRegistry.AddTrailFootNoteForm = New frm_AddTrailFootNote()
            FormRegistry.AddTrailFootNoteForm.editflag("95", cml)

            ' The third argument is a filter fragment. For example, item data X and tag T give "X'
            ' and Taxonomy='T", shaped to be placed inside quotes by the receiver.
            FormRegistry.AddTrailFootNoteForm.SendOption(tgv_Taxonomy.CurrentNode, CDec(AppSettings.Original), CStr(CStr(cmb_Name.ItemData(cmb_Name.SelectedIndex)) & "' and Taxonomy='" & tgv_Taxonomy.CurrentNode.Tag(0)))
            Dim cmlgv As DialogResult = FormRegistry.AddTrailFootNoteForm.ShowDialog()

            ' `FutNteFlg` is read only after the modal dialog closes. It is reset so the next
            ' dialog starts from False.
            If FutNteFlg = True Then
                SetModifiedFont(tgv_Taxonomy.CurrentNode, 0)
                FutNteFlg = False
            End If
            ' The reload happens whatever the dialog result was, so later `taxonomy` selects see
            ' the server's current rows.
            ReloadTaxonomyData()
        Catch ex As Exception
        End Try

    End Sub
    ''' <summary>
    ''' Same flow in Current mode, but first stores the parent's Dim1-Item text and the node's
    ''' primary label in the two year-label fields. A missing taxonomy row just leaves DimNo1 empty.
    ''' </summary>
    Private Sub OpenTrailFootNoteEdit(ByVal e As Object, ByVal f As EventArgs)

        Try
            _currentYearLabel = GetParentCellText(tgv_Taxonomy.CurrentNode)
            _previousYearLabel = GetPrimaryLabel(tgv_Taxonomy.CurrentNode)

            Dim cml As String = ""
            If ModelDataSet.Tables("taxonomy").Select("Concept='" & CStr(tgv_Taxonomy.CurrentNode.Tag(0)) & "' and ActiveFlg='" & AppSettings.Current).Length > 0 Then
                cml = CStr(ModelDataSet.Tables("taxonomy").Select("Concept='" & CStr(tgv_Taxonomy.CurrentNode.Tag(0)) & "' and ActiveFlg='" & AppSettings.Current)(0).Item("DimNo1"))
            End If
            FormRegistry.AddTrailFootNoteForm = New frm_AddTrailFootNote()
            FormRegistry.AddTrailFootNoteForm.editflag("95", cml)
            FormRegistry.AddTrailFootNoteForm.SendOption(tgv_Taxonomy.CurrentNode, CDec(AppSettings.Current), CStr(CStr(cmb_Name.ItemData(cmb_Name.SelectedIndex)) & "' and Taxonomy='" & tgv_Taxonomy.CurrentNode.Tag(0)))
            Dim cmlgv As DialogResult

            cmlgv = FormRegistry.AddTrailFootNoteForm.ShowDialog()


            If FutNteFlg = True Then
                SetModifiedFont(tgv_Taxonomy.CurrentNode, 0)
                FutNteFlg = False
            End If
            ReloadTaxonomyData()
        Catch ex As Exception
        End Try

    End Sub
    ''' <summary>
    ''' Fetches `taxonomy_master` in ListOrder as compressed bytes, decompresses it, and installs it
    ''' as `taxonomy`. Any error is swallowed. A failure before the removal leaves the old table in
    ''' place.
    ''' </summary>
    Private Sub ReloadTaxonomyData()

        Try
            Dim ds_byt As Byte() = _remoteServer.GetDataTableNew(AppSettings.Connection, "select * from taxonomy_master order by ListOrder", AppSettings.ConnectionStatus)
            Dim cmm_dt As DataTable
            Dim kmm As Integer = 0
            cmm_dt = DataSetCodec.DecompressDataTable(ds_byt, kmm)

            ' Renamed so that the `Tables("taxonomy")` selects elsewhere in this class find it.
            cmm_dt.TableName = "taxonomy"

            ' The old table must be removed first, because a DataSet rejects a second table with
            ' the same name. On replacement `mdl_ds_Save` therefore runs twice.
            If ModelDataSet.Tables.Contains("taxonomy") Then
                ModelDataSet.Tables.Remove("taxonomy")
                mdl_ds_Save(ModelDataSet)
            End If

            ModelDataSet.Tables.Add(cmm_dt)
            mdl_ds_Save(ModelDataSet)

        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Like `OpenTrailFootNoteNew` but without the DimNo1 lookup or the `editflag` call. Errors are
    ''' shown in a message box rather than ignored.
    ''' </summary>
    Private Sub OnAddFootNote(ByVal e As Object, ByVal f As EventArgs)

        Try

            FormRegistry.AddTrailFootNoteForm = New frm_AddTrailFootNote()
            FormRegistry.AddTrailFootNoteForm.SendOption(tgv_Taxonomy.CurrentNode, CDec(AppSettings.Original), CStr(CStr(cmb_Name.ItemData(cmb_Name.SelectedIndex)) & "' and Taxonomy='" & tgv_Taxonomy.CurrentNode.Tag(0)))
            Dim cmlgv As DialogResult = FormRegistry.AddTrailFootNoteForm.ShowDialog()
            If FutNteFlg = True Then
                SetModifiedFont(tgv_Taxonomy.CurrentNode, 0)
                FutNteFlg = False
            End If
            ReloadTaxonomyData()
        Catch errExcept As Exception

            Dim oo As DialogResult = MessageBox.Show(errExcept.Message)
        End Try

    End Sub
    ''' <summary>
    ''' Current-mode counterpart of `OnAddFootNote`, with the same flag check, reload and error
    ''' message.
    ''' </summary>
    Private Sub OnEditFootNote(ByVal e As Object, ByVal f As EventArgs)
        Try

            FormRegistry.AddTrailFootNoteForm = New frm_AddTrailFootNote()
            FormRegistry.AddTrailFootNoteForm.SendOption(tgv_Taxonomy.CurrentNode, CDec(AppSettings.Current), CStr(CStr(cmb_Name.ItemData(cmb_Name.SelectedIndex)) & "' and Taxonomy='" & tgv_Taxonomy.CurrentNode.Tag(0)))
            Dim cmlgv As DialogResult = FormRegistry.AddTrailFootNoteForm.ShowDialog()
            If FutNteFlg = True Then
                SetModifiedFont(tgv_Taxonomy.CurrentNode, 0)
                FutNteFlg = False
            End If
            ReloadTaxonomyData()
        Catch errExcept As Exception
            Dim oo As DialogResult = MessageBox.Show(errExcept.Message)
        End Try
    End Sub

End Class
