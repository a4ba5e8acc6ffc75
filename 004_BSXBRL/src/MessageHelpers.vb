''' <summary>A plain alert box.</summary>
Public NotInheritable Class Alert
    ''' <summary>
    ''' Shows the text with the product name as caption, an OK button and the warning icon. The
    ''' button pressed is discarded.
    ''' </summary>
    Public Shared Sub aLERT(ByVal message As String)
        MessageBox.Show(message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
    End Sub
End Class

''' <summary>The program's message box.</summary>
Public NotInheritable Class BSMessageBox
    ''' <summary>
    ''' Passes everything straight to MessageBox.Show, so the caller chooses the caption.
    ''' </summary>
    Public Shared Function ShowMessage(ByVal text As String, ByVal caption As String, ByVal buttons As MessageBoxButtons, ByVal icon As MessageBoxIcon) As DialogResult
        Return MessageBox.Show(text, caption, buttons, icon)
    End Function
End Class
