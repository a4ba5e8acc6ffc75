Namespace Global.App
    Public NotInheritable Class SingletonHolder108
        Public Shared Sub SetCheckState(checkBox As Object, state As CheckState)
            checkBox.CheckState = state
        End Sub
    End Class
End Namespace
