' Event handlers for a rich-text editor form: confirming close, switching the editor's view type,
' applying table autofit modes, showing the table design panel while the caret sits in a table,
' and toggling table grid lines. Every autofit handler calls AutofitWord and differs only in the
' looked-up string it passes.
Imports DevExpress.XtraRichEdit.API.Native

Partial Class frm_NotesControlDev
    Inherits System.Windows.Forms.Form

    Friend WithEvents Editor As DevExpress.XtraRichEdit.RichEditControl
    Friend WithEvents ToggleShowTableGridLinesItem1 As DevExpress.XtraRichEdit.UI.ToggleShowTableGridLinesItem
    ''' <summary>
    ''' Shown or hidden on each mouse-up in the editor, depending on whether the caret is inside a
    ''' table.
    ''' </summary>
    Friend WithEvents TableDesign As System.Windows.Forms.Panel

    Private Sub ConfirmExit(sender As Object, e As EventArgs)
        ' The form closes only when the dialog result equals the looked-up value; any other answer
        ' keeps it open.
        If CInt(MessageBox.Show(AppHelpers.ManifestDataHolder.GetString2(213983), AppHelpers.ManifestDataHolder.GetString2(5520), CType(AppHelpers.EnumLookup.GetInt(128440), MessageBoxButtons), CType(AppHelpers.EnumLookup.GetInt(128444), MessageBoxIcon))) = AppHelpers.EnumLookup.GetInt(128448) Then
            Me.Close()
        End If
    End Sub

    Private Sub ToggleDocumentView(sender As Object, e As EventArgs)
        ' Any exception while reading or setting the view type is caught and ignored, leaving the
        ' current view as it was.
        Try
            ' Switches between two view types: if the current view matches the first lookup, the
            ' second is set; any other view gets the third.
            If CInt(Editor.ActiveViewType) = AppHelpers.EnumLookup.GetInt(128452) Then
                Editor.ActiveViewType = CType(AppHelpers.EnumLookup.GetInt(128456), DevExpress.XtraRichEdit.RichEditViewType)
            Else
                Editor.ActiveViewType = CType(AppHelpers.EnumLookup.GetInt(128460), DevExpress.XtraRichEdit.RichEditViewType)
            End If
        Catch ex As Exception
        End Try
    End Sub

    Private Sub AutofitToContents(sender As Object, e As EventArgs)
        AutofitWord(AppHelpers.ManifestDataHolder.GetString2(213970))
    End Sub

    Private Sub AutofitToWindow(sender As Object, e As EventArgs)
        AutofitWord(AppHelpers.ManifestDataHolder.GetString2(213953))
    End Sub

    Private Sub AutofitToFixed(sender As Object, e As EventArgs)
        AutofitWord(AppHelpers.ManifestDataHolder.GetString2(97857))
    End Sub

    Private Sub OnMouseUpUpdateTableDesign(sender As Object, e As MouseEventArgs)
        Try
            Dim caretPosition As DocumentPosition = Editor.Document.CaretPosition
            ' If resolving the cell's table at the caret throws, the catch branch sets the panel's
            ' visibility instead.
            Dim currentTable As Table = Editor.Document.Tables.GetTableCell(caretPosition).Table
            TableDesign.Visible = AppHelpers.EnumLookup.GetInt(128464) <> 0
        Catch ex As Exception
            TableDesign.Visible = AppHelpers.EnumLookup.GetInt(128468) <> 0
        End Try
    End Sub

    Private Sub OnGridlinesClick(sender As Object, e As EventArgs)
        ' Reuses the bar item's own click handling instead of toggling grid lines directly.
        ToggleShowTableGridLinesItem1.PerformClick()
    End Sub

    Private Sub AutofitCellsToContent(sender As Object, e As EventArgs)
        AutofitWord(AppHelpers.ManifestDataHolder.GetString2(213582))
    End Sub

    Private Sub AutofitWindowWidth(sender As Object, e As EventArgs)
        AutofitWord(AppHelpers.ManifestDataHolder.GetString2(213595))
    End Sub

    Private Sub AutofitEqualColumns(sender As Object, e As EventArgs)
        AutofitWord(AppHelpers.ManifestDataHolder.GetString2(213608))
    End Sub

    Private Sub AutofitFixedWidth(sender As Object, e As EventArgs)
        AutofitWord(AppHelpers.ManifestDataHolder.GetString2(213662))
    End Sub

    Private Sub OnPlaceholderClick(sender As Object, e As EventArgs)
    End Sub

End Class
