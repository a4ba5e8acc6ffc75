Partial Public Class frm_Main
    ''' <summary>
    ''' Ends the guard of the Tag menu item: when the timer started after a click ticks, the
    ''' item accepts clicks again.
    ''' </summary>
    Private NotInheritable Class TagClickState
        Friend _owner As frm_Main
        Friend _timer As Timer
        Public Sub New(ByVal previous As TagClickState)
        End Sub
        Friend Sub OnTick(ByVal sender As Object, ByVal e As EventArgs)
            _timer.Stop()
            _timer.Dispose()
            _owner._isUpdating = False
        End Sub
    End Class

    ''' <summary>The same for the Tag Notes item and its _isSaving guard.</summary>
    Private NotInheritable Class TagNotesClickState
        Friend _owner As frm_Main
        Friend _timer As Timer
        Friend Sub OnTick(ByVal sender As Object, ByVal e As EventArgs)
            _timer.Stop()
            _timer.Dispose()
            _owner._isSaving = False
        End Sub
    End Class

    ''' <summary>Import XML, Current Year: opens the XML import.</summary>
    Private Sub ShowAllYears()
        ShowImportXml(Nothing, Nothing)
    End Sub

    ''' <summary>Import XML, All Years: opens the XML import.</summary>
    Private Sub ShowPreviousYear()
        ShowImportXml(Nothing, Nothing)
    End Sub

    ''' <summary>Master, Logoff: closes the main window; the start-up flow that opened it then ends the session.</summary>
    Private Sub LogOffToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles LogOffToolStripMenuItem.Click
        Me.Close()
    End Sub

    ''' <summary>Utilities, Repair Database: compacts the open company's database of the chosen year and shows the outcome.</summary>
    Private Sub RepairDatabaseToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles RepairDatabaseToolStripMenuItem.Click
        CommonFunction.RepairCompanyDatabase("")
    End Sub
End Class
