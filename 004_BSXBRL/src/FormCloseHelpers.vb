''' <summary>Form and control helpers the forms call by bare name or through the small classes below.</summary>
Public Module FormCloseHelpers
    Public Sub ExitForm(ByVal form As Form)
        form.Close()
    End Sub

    Public Sub EnableButton(ByVal button As Control, ByVal enabled As Integer)
        button.Enabled = enabled <> 0
    End Sub

    ''' <summary>Takes the apostrophes out of every text box on the form, so the text can go into SQL.</summary>
    Public Sub Eliminateapostrophy(ByVal parent As Control)
        For Each c As Control In parent.Controls
            If TypeOf c Is TextBoxBase Then c.Text = Replace(c.Text, "'", "")
            Eliminateapostrophy(c)
        Next
    End Sub

    Public Sub HideWaitDialog()
        ExecuteCommand.HideWaitForm(AppSettings.WaitForm)
    End Sub
End Module

Public NotInheritable Class FormClose
    Public Shared Sub closeParent(ByVal form As Form)
        If form IsNot Nothing AndAlso Not form.IsDisposed Then form.Close()
    End Sub
End Class

Public NotInheritable Class EnabledHelper
    Public Shared Sub SetEnabled(ByVal control As Control, ByVal enabled As Boolean)
        control.Enabled = enabled
    End Sub
End Class

Public NotInheritable Class FCP_AccessingXbrlDocument
    Public Shared Function ShowMyMessageBox(ByVal text As String, ByVal caption As String) As DialogResult
        Return MessageBox.Show(text, caption)
    End Function
End Class
