Namespace Global.App
    Public NotInheritable Class CheckStateSetter
        ''' <summary>
        ''' Takes a CheckState, which unlike Checked can also express Indeterminate.
        ''' </summary>
        Public Shared Sub SetCheckState(checkBox As Object, state As CheckState)
            checkBox.CheckState = state
        End Sub
    End Class
End Namespace
