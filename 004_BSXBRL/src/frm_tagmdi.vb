' Menu handlers that open tool windows inside DockPanel1, keeping the current instances in
' FormRegistry and AppSettings.
Imports App

Public Class frm_TagMdi


    Private Sub ToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem1.Click
        If FormRegistry.TaxonomyForm IsNot Nothing Then
            For Each dockContent As WeifenLuo.WinFormsUI.Docking.DockContent In Me.DockPanel1.Contents
                ' The lookup goes by caption text; if no open content matches, control falls
                ' through and a new taxonomy form replaces the registered one.
                If dockContent.Text = "Taxonomy" Then
                    dockContent.Show(DockPanel1)
                    Exit Sub
                End If

            Next
        End If
        FormRegistry.TaxonomyForm = New frm_Taxonomy
        FormRegistry.TaxonomyForm.SendOption()
        FormRegistry.TaxonomyForm.Show(DockPanel1, WeifenLuo.WinFormsUI.Docking.DockState.Document)

    End Sub


    Private Sub HTMLDOCToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles HTMLDOCToolStripMenuItem.Click
        ' Each click builds a new preview and overwrites the stored reference, and the code does
        ' not close any earlier window.
        AppSettings.HtmlPreview = New BSXBRL.frm_HTML
        AppSettings.HtmlPreview.WindowState = FormWindowState.Maximized
        AppSettings.HtmlPreview.Show(DockPanel1)

    End Sub

End Class
