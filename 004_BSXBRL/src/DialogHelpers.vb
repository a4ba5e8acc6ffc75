''' <summary>File dialogs, message boxes and the showing of forms, called by bare name.</summary>
Module DialogHelpers
    Public Sub SetFileProperty(ByVal dialog As FileDialog, ByVal title As String)
        dialog.Title = title
    End Sub
    Public Sub SetFilter(ByVal dialog As FileDialog, ByVal filter As String)
        dialog.Filter = filter
    End Sub
    ''' <summary>
    ''' Returns DialogResult.OK only when the user confirmed the dialog.
    ''' </summary>
    Public Function ShowFileDialog(ByVal dialog As CommonDialog) As DialogResult
        Return dialog.ShowDialog()
    End Function
    Public Function ShowErrorDialog(ByVal message As String) As DialogResult
        Return MessageBox.Show(message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
    End Function
    Public Sub ShowErrorMessage(ByVal ex As Exception)
        MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
    End Sub
    ''' <summary>
    ''' Showing comes first, because bringing a hidden control to the front has no visible effect.
    ''' </summary>
    Public Sub ShowMyForm(ByVal form As Control)
        form.Show()
        form.BringToFront()
    End Sub
    ''' <summary>
    ''' The state is set before Show, so the form opens already maximized or minimized and is not
    ''' resized afterwards.
    ''' </summary>
    Public Sub ShowFormOnTop(ByVal form As Form, ByVal state As FormWindowState)
        form.WindowState = state
        form.Show()
        form.BringToFront()
    End Sub
    Public Function setFocusOnWin(ByVal form As Form) As Boolean
        form.Activate()
        Return form.Focus()
    End Function
    ''' <summary>
    ''' An owned form stays above its owner and is minimized and closed along with it.
    ''' </summary>
    Public Sub setMainFormReferance(ByVal form As Form, ByVal mainForm As Form)
        form.Owner = mainForm
    End Sub
    Public Sub ShowWaitForm(ByVal form As Form)
        form.Show()
        ' Refresh paints the form at once, instead of waiting for a message loop that a long task
        ' on the same thread would hold up.
        form.Refresh()
    End Sub
    Public Function TryCloseDynWaitForm(ByVal form As Form) As Boolean
        ' Returns False when there is nothing to close; calling Close on a disposed form would
        ' throw.
        If form Is Nothing OrElse form.IsDisposed Then Return False
        form.Close()
        Return True
    End Function
    Public Sub StopThread(ByVal worker As Threading.Thread)
        ' Only a live thread is aborted; a finished or missing one is skipped.
        If worker IsNot Nothing AndAlso worker.IsAlive Then worker.Abort()
    End Sub
End Module
