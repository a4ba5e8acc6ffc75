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
End Class
