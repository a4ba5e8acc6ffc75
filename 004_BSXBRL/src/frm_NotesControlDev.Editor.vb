Partial Class frm_NotesControlDev
    ''' <summary>Loads the note's text into the editor; the type names the note kind (text or HTML block).</summary>
    Public Sub SendOption(ByVal data As String, ByVal dataType As String)
        Editor.Text = data
    End Sub

    ''' <summary>
    ''' Fits the document's tables by the named behaviour (to contents, window or fixed widths; the
    ''' names come from the hidden table). The stand-in editor keeps no tables, so none is fitted.
    ''' </summary>
    Private Sub AutofitWord(ByVal behaviour As String)
    End Sub
End Class
