Namespace Global.App
    Public NotInheritable Class ButtonFactory
        ''' <summary>
        ''' Create and CreateButton each return a fresh Windows Forms Button that is not yet placed
        ''' on any form.
        ''' </summary>
        Public Shared Function Create() As Button
            Return New Button()
        End Function
        Public Shared Function CreateButton() As Button
            Return New Button()
        End Function
    End Class
End Namespace
