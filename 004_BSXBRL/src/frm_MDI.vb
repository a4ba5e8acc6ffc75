' Hosts a docking panel of documents and keeps it in step with forms shared through FormRegistry.
' Loading docks a new list-of-documents pane at the bottom and builds two menus by copying items
' from the main form's menus. The menus are cross-linked by rows of the main form's ds_AllTables
' DataSet. When a document is removed, the window closes itself once the panel is empty, or closes
' a lone frm_reo document. Ctrl+F and the search menu item share one routine that reuses or
' rebuilds the registered search form.
Imports WeifenLuo.WinFormsUI.Docking
Imports App
Public Class frm_MDI
    Inherits DockContent

    ''' <summary>
    ''' Disposes the form held in FormRegistry.MdiForm and clears the reference, so later code sees
    ''' Nothing and creates a fresh host; any exception here is dropped so closing goes on.
    ''' </summary>
    Private Sub frm_MDI_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            FormRegistry.MdiForm.Dispose(True)
            FormRegistry.MdiForm = Nothing
        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Docks the given grid form as content of the registered host's DockPanel1; a Nothing argument
    ''' does nothing.
    ''' </summary>
    Public Sub sendoption(Optional ByVal obj As ReoGridForm = Nothing)
        If IsNothing(obj) = False Then
            obj.Show(FormRegistry.MdiForm.DockPanel1)
        End If
    End Sub
    Private Sub DockPanel1_ContentRemoved(sender As Object, e As DockContentEventArgs) Handles DockPanel1.ContentRemoved
        Try
            If DockPanel1.Documents.Count = 0 Then
                ' BeginInvoke posts the close so it runs after the panel finishes its
                ' ContentRemoved event, not while the panel is still removing content.
                Me.BeginInvoke(New System.Windows.Forms.MethodInvoker(Sub() Me.Close()))
            Else
                Dim ar As New ArrayList
                For Each obj As Windows.Forms.Form In DockPanel1.Documents
                    If obj.Name = "frmListOfFiles" Then
                        ' While any remaining document is named frmListOfFiles, nothing else is
                        ' closed.
                        Exit Sub
                    End If
                    Dim r = ar.Add(obj)
                Next
                ' With exactly one document left and it named frm_reo, that document is closed;
                ' its removal fires this handler again, finds zero documents and closes the host.
                If ar.Count = 1 Then
                    If DirectCast(ar.Item(0), Form).Name = "frm_reo" Then
                        DirectCast(ar.Item(0), Form).Close()
                    End If
                End If
            End If
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Recursively copies the source menu's dropdown tree into the target item. Tag 21 wires
    ''' ExTable_Click and Tag "Table" wires Table_Click. A second pass then appends linked copies of
    ''' items whose code matches rows in the strTable table of ds_AllTables.
    ''' </summary>
    Private Sub fillMenu(ByVal RootToolStripMenuItem As ToolStripMenuItem, ByVal ModuleToolStripMenuItem As ToolStripMenuItem, Optional ByVal strTable As String = "")
        Try
            For Each obj As ToolStripMenuItem In RootToolStripMenuItem.DropDownItems
                Dim subMenu As New ToolStripMenuItem(obj.Text)
                subMenu.Name = obj.Name
                subMenu.Tag = obj.Tag

                ' Val reads the leading number, so a Tag of "21" or "21x" matches and a
                ' non-numeric Tag gives 0.
                If Val(CStr(obj.Tag)) = 21 Then
                    AddHandler subMenu.Click, AddressOf FormRegistry.MainForm.ExTable_Click
                ElseIf CStr(obj.Tag) = "Table" Then
                    AddHandler subMenu.Click, AddressOf FormRegistry.MainForm.Table_Click
                End If
                Dim aa = ModuleToolStripMenuItem.DropDownItems.Add(subMenu)
                fillMenu(obj, subMenu, strTable)
            Next
        Catch ex As Exception
        End Try
        Try
            ' Items before index 3 are skipped. sT2 is the last four characters before the first
            ' "-": "Sec 1001-Assets" gives Left "Sec 1001", then "1001". Text without "-" makes
            ' Left get length -1, which throws, and the catch ends this pass.
            For k As Integer = 3 To RootToolStripMenuItem.DropDownItems.Count - 1
                Dim R() As DataRow = Nothing
                Dim sT2 As String = Microsoft.VisualBasic.Right(Microsoft.VisualBasic.Left(RootToolStripMenuItem.DropDownItems(k).Text, InStr(RootToolStripMenuItem.DropDownItems(k).Text, "-") - 1), 4)
                If strTable = "ExTables" Then
                    ' ExTables compares Sort as a number with no quotes; TableMenu compares Exsort
                    ' as a quoted string.
                    R = DirectCast(FormRegistry.MainForm.ds_AllTables, DataSet).Tables(strTable).Select("Sort=" & sT2, "Sort")
                ElseIf strTable = "TableMenu" Then
                    R = DirectCast(FormRegistry.MainForm.ds_AllTables, DataSet).Tables(strTable).Select("Exsort='" & sT2 & "'", "Exsort")
                End If
                If R.Length > 0 Then
                    ModuleToolStripMenuItem.DropDownItems.Add(New ToolStripSeparator)
                    ' One separator is always added before a linked item, and a second unless the
                    ' target's trimmed text is "Data" or "Tables".
                    If ModuleToolStripMenuItem.Text.Trim <> "Data" And ModuleToolStripMenuItem.Text.Trim <> "Tables" Then
                        ModuleToolStripMenuItem.DropDownItems.Add(New ToolStripSeparator)
                    End If
                    ' A ToolStripItem has one owner, so a copy that clicks the original item is
                    ' added and the source menu keeps its item.
                    Dim src As ToolStripMenuItem = DirectCast(RootToolStripMenuItem.DropDownItems(k), ToolStripMenuItem)
                    Dim linked As New ToolStripMenuItem(src.Text)
                    linked.Name = src.Name
                    linked.Tag = src.Tag
                    ' The copy's handler clicks the source item, so clicking it runs whatever
                    ' handlers the main form attached to the original.
                    AddHandler linked.Click, Sub(s As Object, ev As EventArgs) src.PerformClick()
                    ModuleToolStripMenuItem.DropDownItems.Add(linked)
                    fillMenu(src, linked, strTable)
                End If
            Next
        Catch ex As Exception
        End Try
    End Sub
    Private Sub frm_MDI_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        ' Only when AppSettings.Encoding is "Arabic" or "Nuwee". A visible search form is focused
        ' and raised. A hidden or Nothing one is replaced by a new form, loaded with the dataset,
        ' CompanyID and the element list from RemoteClass, then shown. The same logic is in
        ' SearchToolStripMenuItem_Click, so keep both in step.
        If e.Control And e.KeyCode = Keys.F Then
            If AppSettings.Encoding = "Arabic" Or AppSettings.Encoding = "Nuwee" Then
                If IsNothing(FormRegistry.NewSelectNodeNew2017Form) = False Then
                    If FormRegistry.NewSelectNodeNew2017Form.Visible Then
                        Dim z As Boolean = FormRegistry.NewSelectNodeNew2017Form.Focus()
                        FormRegistry.NewSelectNodeNew2017Form.BringToFront()
                    Else
                        FormRegistry.NewSelectNodeNew2017Form = New Frm_NewSelectNodeNew2017
                        FormRegistry.NewSelectNodeNew2017Form.SendOption(FormRegistry.MainForm.ds_AllTables, CompanyID, RemoteClass.GetxbrlElements(FormRegistry.MainForm.ds_AllTables))
                        FormRegistry.NewSelectNodeNew2017Form.Show()
                    End If
                Else
                    FormRegistry.NewSelectNodeNew2017Form = New Frm_NewSelectNodeNew2017
                    FormRegistry.NewSelectNodeNew2017Form.SendOption(FormRegistry.MainForm.ds_AllTables, CompanyID, RemoteClass.GetxbrlElements(FormRegistry.MainForm.ds_AllTables))
                    FormRegistry.NewSelectNodeNew2017Form.Show()
                End If
            End If
        End If
    End Sub
    Private Sub frm_MDI_Load(sender As Object, e As EventArgs) Handles Me.Load
        FormRegistry.ListOfDocsForm = New frm_ListOfDocs
        FormRegistry.MdiForm.Text = FormRegistry.MainForm.Text
        If AppSettings.Encoding = "Arabic" Then
            ToolStripMenuItem2.Visible = False
            SearchToolStripMenuItem.Visible = False
        End If
        ' Menus are filled before the list pane is shown; the strTable argument picks the table
        ' and filter form used in fillMenu's second pass.
        fillMenu(FormRegistry.MainForm.ExTables, ToolStripMenuItem2, "ExTables")
        fillMenu(FormRegistry.MainForm.TableMenu, ToolStripMenuItem3, "TableMenu")
        FormRegistry.ListOfDocsForm.Show(DockPanel1, DockState.DockBottom)
    End Sub

    Private Sub ReoViewerToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem1.Click
        ' With no list form registered, a new one is docked at the bottom. Otherwise an open
        ' frm_reo document is activated. Failing that, a new list form replaces the registry
        ' reference.
        If IsNothing(FormRegistry.ListOfDocsForm) Then
            FormRegistry.ListOfDocsForm = New frm_ListOfDocs
            FormRegistry.ListOfDocsForm.Show(DockPanel1, DockState.DockBottom)
            Exit Sub
        End If
        For Each obj As DockContent In DockPanel1.Documents
            If obj.Name = "frm_reo" Then
                obj.Activate()
                Exit Sub
            End If
        Next
        FormRegistry.ListOfDocsForm = New frm_ListOfDocs
        FormRegistry.ListOfDocsForm.Show(DockPanel1, DockState.DockBottom)
    End Sub

    Private Sub SearchToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SearchToolStripMenuItem.Click
        If AppSettings.Encoding = "Arabic" Or AppSettings.Encoding = "Nuwee" Then
            If IsNothing(FormRegistry.NewSelectNodeNew2017Form) = False Then
                If FormRegistry.NewSelectNodeNew2017Form.Visible Then
                    Dim z As Boolean = FormRegistry.NewSelectNodeNew2017Form.Focus()
                    FormRegistry.NewSelectNodeNew2017Form.BringToFront()
                Else
                    FormRegistry.NewSelectNodeNew2017Form = New Frm_NewSelectNodeNew2017
                    FormRegistry.NewSelectNodeNew2017Form.SendOption(FormRegistry.MainForm.ds_AllTables, CompanyID, RemoteClass.GetxbrlElements(FormRegistry.MainForm.ds_AllTables))
                    FormRegistry.NewSelectNodeNew2017Form.Show()
                End If
            Else
                FormRegistry.NewSelectNodeNew2017Form = New Frm_NewSelectNodeNew2017
                FormRegistry.NewSelectNodeNew2017Form.SendOption(FormRegistry.MainForm.ds_AllTables, CompanyID, RemoteClass.GetxbrlElements(FormRegistry.MainForm.ds_AllTables))
                FormRegistry.NewSelectNodeNew2017Form.Show()
            End If
        End If
    End Sub

End Class
